' Partial page code for a claim screen that moves field values between the page, the session and a
' business-logic object, and runs its save, fetch and delete requests. The save, delete and
' record-fetch methods each end in the same order: FnAssignToDataset copies the page into the
' shared ColnEntVar and dsFlds, evDateTime is stamped, objXmlMsg turns both into an XML request
' for objOMan, and the reply's second element is parsed back into the same collections. The
' reply's first element is returned as the message after FnExecuteTask(False) runs. Screen mode is
' carried by Session keys, the hidden ToolTxt action letter and ViewState entries such as
' DynTlBar, OMTaskGroup and IsChildPage.
#Region "Imports"
Imports System.Xml
Imports System.Data.SqlClient
Imports System.IO
Imports System.Web.Mail
Imports System.Web
Imports System.Web.UI.WebControls 'TTFXLF069543
Imports WELNONOFRW.FRW.TTDeveloper
#End Region
Partial Public Class UL_Claim_Replinish
    Inherits System.Web.UI.Page

#Region "GLOBAL DECLARATION"

    '******************************  CODE STRAT *******************************

    '------------------------------------------------------------------------------
    ' Function Name : FnRtnBlnValue
    ' Parameters    : Ctrl as object
    ' Purpose       : Fuction takes the object and Returns the check box value by 
    '                 Checking the checkbox value
    ' Date          : 13 June 2005,31 May 2005
    '------------------------------------------------------------------------------
    Private Function FnRtnBlnValue(ByVal Ctrl) As String

        Try
            ' Maps the checked state to the one-letter flags Y or N. Ctrl is untyped, so Checked
            ' is resolved at run time, and an object without that property fails there and the
            ' error is rethrown.
            If Ctrl.Checked = True Then
                Return "Y"
            Else
                Return "N"
            End If
        Catch
            Throw
        End Try

    End Function


    '------------------------------------------------------------------------------
    ' Function Name : FnChkDBNull
    ' Parameters    : StrValue as string
    '                 StrType as string
    ' Purpose       : Function will check the null value and clear the cr and lf.
    '------------------------------------------------------------------------------

    Function FnChkDBNull(ByVal strValue, ByVal StrType)
        Try
            ' The type name is trimmed and upper-cased before matching, so " int32 " is treated as
            ' Int32. A DBNull becomes "" for String and 0 for the four numeric names; any other
            ' type name leaves the value as it came.
            Dim StrTypeName As String = UCase(Trim(StrType))
            Select Case StrTypeName
                Case UCase("String")
                    If IsDBNull(strValue) Then strValue = ""
                Case UCase("Int16"), UCase("Int32"), UCase("Int64"), UCase("Double")
                    If IsDBNull(strValue) Then strValue = 0
            End Select


            ' Line breaks are removed rather than replaced with spaces, so "ab" CR LF "cd " comes
            ' back as "abcd". The value is returned as trimmed text even when it started as a
            ' number.
            strValue = Replace(strValue, vbCrLf, "")
            strValue = Replace(strValue, vbCr, "")
            strValue = Replace(strValue, vbLf, "")
            Return Trim(strValue)
        Catch
            Throw
        End Try

    End Function

#End Region


    '------------------------------------------------------------------------------
    ' Function Name : FnVerifyChildPage
    ' Parameters    : 
    ' Purpose       : If the Page type is child page (Do not show toolbar) to set
    '                 Appropriate values
    '------------------------------------------------------------------------------
    Private Function FnVerifyChildPage()
        Try
            ' A missing CHILD parameter means not a child page. YES and NO set the flag
            ' explicitly, and any other value leaves IsChildPage as it already was.
            If Request.QueryString("CHILD") Is Nothing Then 'Coverity Fix 12/08/2010
                IsChildPage = False
            ElseIf Request.QueryString("CHILD") = "YES" Then
                IsChildPage = True
            ElseIf Request.QueryString("CHILD") = "NO" Then
                IsChildPage = False
            End If
            ' Kept in ViewState so that later postbacks of this page can read the mode without the
            ' query string.
            ViewState("IsChildPage") = IsChildPage
        Catch
            Throw
        End Try
    End Function
    '------------------------------------------------------------------------------
    ' Function Name : FnGetItAction
    ' Parameters    : Nil
    ' Purpose       : The Function retrieve the value from session variable to find the   
    '                 Page mode (Maintence /View Mode)
    ' Date          : 24/10/2006
    '------------------------------------------------------------------------------
    Private Function FnGetItAction()
        Try
            ' The second part of the hidden page value prefixes both session keys, so each screen
            ' has its own action and key pair. Nothing happens unless both keys are set.
            Dim strScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not Session(strScrId & "PrntTlBarAXN") Is Nothing Then
                If Not Session(strScrId & "CALLED") Is Nothing Then
                    ' The stored action is written into evOprtnTag first, so it is already in the
                    ' field collection when the stored key string is applied and the toolbar
                    ' action is run.
                    Call FnChangeColValues("evOprtnTag", Session(CType(strScrId & "PrntTlBarAXN", String)), False)
                    Call ProcRetKeyFldValFrmSes(Session(CType(strScrId & "CALLED", String)))
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Builds one client call to FnTaskGroupsProp per TBLOMTASK row that names a control, with the
    ''' flag columns lower-cased. For example, CTLID TXTRefiId with ENABLE N, VISIBLE Y and CLEARCTL
    ''' Y gives FnTaskGroupsProp('TXTRefiId','n','y','','','y') followed by a line break.
    ''' </summary>
    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String
        Try

            Dim strTColl As String, strTEna As String 'TEna IsEnable
            Dim strTVis As String
            Dim strTReo As String, strTClr As String
            Dim strFocusCtl As String, strRwh As String

            Dim strScript As String = ""
            Dim intRows As Integer
            ' With no rows this is -1, so the loop does not run and an empty script is returned.
            intRows = dsFlds.Tables("TBLOMTASK").Rows.Count - 1

            For i As Integer = 0 To intRows
                Dim drTaskGrp As DataRow = dsFlds.Tables("TBLOMTASK").Rows(i)

                strTColl = ""
                strTColl = Trim(FnChkDBNull(drTaskGrp("CTLID"), "String"))

                strTEna = LCase(Trim(FnChkDBNull(drTaskGrp("ENABLE"), "String")))
                strTVis = LCase(Trim(FnChkDBNull(drTaskGrp("VISIBLE"), "String")))
                strTReo = LCase(Trim(FnChkDBNull(drTaskGrp("READONLY"), "String")))
                strRwh = LCase(Trim(FnChkDBNull(drTaskGrp("ROWHIDE"), "String")))
                strTClr = LCase(Trim(FnChkDBNull(drTaskGrp("CLEARCTL"), "String")))
                strFocusCtl = Trim(FnChkDBNull(drTaskGrp("FOCUSTOCTRL"), "String"))


                ' A row with a blank CTLID adds nothing, and its FOCUSTOCTRL is ignored as well.
                If Not strTColl = "" Then
                    strScript = strScript & "FnTaskGroupsProp('" & strTColl & "','" & strTEna & "','" & strTVis & "','" & strTReo & "','" & strRwh & "','" & strTClr & "')" & vbCrLf

                    If Not strFocusCtl = "" Then
                        ' Each row that names a focus control overwrites FocusToCtrl, so with
                        ' several such rows the last one is what ViewState keeps.
                        ViewState("FocusToCtrl") = strFocusCtl
                        SetFocus(strFocusCtl)
                    End If

                End If

                drTaskGrp = Nothing
            Next
            Return strScript

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Both branches store the script in OMTaskGroup and register it. The only difference is the
    ''' flag passed to ProcRegStartOMTask, which is True when a startup script keyed OMTask is
    ''' already registered. An empty script leaves any earlier OMTaskGroup value untouched.
    ''' </summary>
    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet)
        Try
            Dim strScript As String = FnOMTaskGroupsProp(dsFlds)

            If Not strScript = "" Then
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

    Private Function FnAsgnCaptn(ByRef xmlDoc As XmlDocument, _
                                ByVal strCaptn As String, _
                                ByVal StrName As String, _
                                ByVal ResValue As String) As String


        Try
            Dim IsReplaced As Boolean = False
            ' VB string comparison treats Nothing and "" as equal, so an empty ResValue also skips
            ' the replacement and the original caption is returned.
            If Not ResValue = Nothing Then

                ' Finds the DETAIL/Table entry whose PageCtlName equals StrName and overwrites its
                ' first PageCtlCaption inside xmlDoc itself. For StrName TXTClaimAmt and ResValue
                ' Amount, the caption becomes Amount and Amount is returned. If there is no match,
                ' strCaptn comes back unchanged.
                Dim StrPath As String = "DETAIL/Table[PageCtlName='" & StrName & "']/PageCtlName"
                Dim PageCtlNameLst As XmlNode = CType(xmlDoc.SelectSingleNode(StrPath), XmlNode)
                If Not IsNothing(PageCtlNameLst) Then
                    Dim CaptnLst As XmlNodeList = PageCtlNameLst.ParentNode.SelectNodes("PageCtlCaption")
                    If CaptnLst.Count > 0 Then
                        CaptnLst.Item(0).InnerText = ResValue
                        IsReplaced = True
                    End If
                End If

            End If
            If IsReplaced Then
                Return ResValue
            Else
                Return strCaptn
            End If

        Catch
            Throw
        End Try
    End Function

    'To assign the session values as returned from the OM business logic
    Private Function FnAssgnSessValFrmOM()
        ' evOMSessionValue is read as comma-separated name|value pairs. For example, "A|1,B|2"
        ' sets Session("A") to "1" and Session("B") to "2". When a name repeats, the later pair
        ' wins.
        Try
            Dim intSessIcnt, intsPlitLen As Integer
            Dim arrSplitSession(), arrSplitSessionItem() As String

            'if valid values returned from the business logic request to assign value to session value
            If FnRtnColValue("evOMSessionValue") <> "" Then
                arrSplitSession = FnSplit(FnRtnColValue("evOMSessionValue"), ",")
                intsPlitLen = arrSplitSession.Length - 1
                For intSessIcnt = 0 To intsPlitLen
                    'Split the array in  which splitchar='|'and 
                    'Assign the array value in  0th index as Session("sessionname")  
                    'and 1st index as the data

                    If arrSplitSession(intSessIcnt) <> "" Then
                        ReDim arrSplitSessionItem(2)
                        arrSplitSessionItem = FnSplit(arrSplitSession(intSessIcnt), "|")
                        ' Empty entries (such as after a trailing comma), entries without a bar
                        ' and entries with a blank name are skipped. Parts after the second are
                        ' ignored, so "X|a|b" stores "a".
                        If arrSplitSessionItem(0) <> "" AndAlso arrSplitSessionItem.Length > 1 Then
                            Session(arrSplitSessionItem(0)) = arrSplitSessionItem(1)
                        End If
                    End If
                Next
            End If


        Catch
            Throw
        End Try
    End Function
    '------------------------------------------------------------------------------
    ' Function Name : FnSplit
    ' Parameters    : Value String, Splitter string
    ' Purpose       : The Function splits the given string with the splitter
    ' Date          : 26/04/2007
    '------------------------------------------------------------------------------
    Private Function FnSplit(ByVal Value As String, ByVal Splitter As String) As String()
        Try
            ' Uses the VB Split, so an empty input gives a one-element array holding "", never an
            ' empty array. Callers that index element 0 rely on this.
            Return Split(Value, Splitter)
        Catch
            Throw
        End Try
    End Function
    '------------------------------------------------------------------------------
    ' Function Name : FnCtlSpecTasks
    ' Date          : 26/04/2007
    ' Purpose       : the control specific tasks like set focus to the control,
    '                 display the control as tool tips handled
    '------------------------------------------------------------------------------
    Private Function FnCtlSpecTasks(ByVal CtlID As String)
        Try
            Select Case CtlID

            End Select
        Catch
            Throw
        End Try

    End Function


    '------------------------------------------------------------------------------
    ' Function Name : FnRecModifyStatus 
    ' Parameters    : true when the recordset in maintence mode, false when record set
    '                 in Query mode
    ' Purpose       : Function handles when the record status get modified in
    '                 different mode like invokes the master page from multile child
    '                 page and so on
    ' Date          : 13 June 2005,31 May 2005
    '------------------------------------------------------------------------------
    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        Try
            Dim strMsg(), StrSplit() As String

            ' In the normal path, a pending toolbar change whose first #-separated part differs
            ' from the current ToolTxt action is moved from the hidden field into ViewState
            ' DynTlBar.
            If Not IsFrmErrMsg Then
                '18/11/2006
                If Not HdnDynTlBrChange.Value = "" Then
                    strMsg = Split(HdnDynTlBrChange.Value, "#")
                    If Not strMsg(0) = ToolTxt.Value Then
                        ViewState("DynTlBar") = HdnDynTlBrChange.Value
                        HdnDynTlBrChange.Value = ""
                    End If
                End If
            Else
                ' In the error-message path, the stashed value is restored to the hidden field
                ' only when its first part matches the current action, and the stash is then
                ' cleared. For example, "M#..." stashed while ToolTxt was Z comes back once
                ' ToolTxt is M.
                If ViewState("DynTlBar") <> "" Then
                    StrSplit = Split(CStr(ViewState("DynTlBar")), "#")
                    If StrSplit(0) = ToolTxt.Value Then
                        HdnDynTlBrChange.Value = CStr(ViewState("DynTlBar"))
                        ViewState("DynTlBar") = ""
                    End If
                End If
            End If

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds the list from the business object's answer for strPurpose and keeps the user's
    ''' selection. The current value is saved first, the items are cleared, a "&lt;Select&gt;"
    ''' placeholder with value "" is added, the rows are loaded, and then the saved value is
    ''' selected again if it is still present.
    ''' </summary>
    Private Function FnFillcombo(ByVal ctrlName As DropDownList, ByVal strPurpose As String)
        Try
            Dim lstItm As ListItem
            Dim rowCnt As Integer
            Dim strCapt As String = "<Select>"
            Dim strValue As String = ""
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim ds As DataSet = objTdll.FnXMLToDS(objOMan.FnRtnListItem(strPurpose, objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)), "")
            If Not IsNothing(ctrlName.SelectedItem) Then
                strCapt = ctrlName.SelectedItem.Text
                strValue = ctrlName.SelectedItem.Value
            End If
            ctrlName.Items.Clear()
            ctrlName.Items.Add(New ListItem("<Select>", ""))
            If ds.Tables.Count > 0 Then
                Dim dt As DataTable
                dt = ds.Tables(0)
                If dt.Rows.Count() > 0 Then
                    For rowCnt = 0 To dt.Rows.Count() - 1
                        ' With two or more columns, column 0 is the text and column 1 the value. A
                        ' single-column result uses column 0 for both.
                        If dt.Columns.Count > 1 Then
                            lstItm = New ListItem(dt.Rows(rowCnt).Item(0), dt.Rows(rowCnt).Item(1))
                            ctrlName.Items.Add(lstItm)
                        Else
                            lstItm = New ListItem(dt.Rows(rowCnt).Item(0), dt.Rows(rowCnt).Item(0))
                            ctrlName.Items.Add(lstItm)
                        End If
                    Next
                End If
                dt = Nothing
            End If
            ' When nothing was selected before, the saved value is "", which matches the
            ' placeholder, so the placeholder ends up selected.
            Dim selItm As ListItem = ctrlName.Items.FindByValue(FnChkDBNull(strValue, "String"))
            If Not IsNothing(selItm) Then selItm.Selected = True
        Catch
            Throw
        End Try

    End Function
    '------------------------------------------------------------------------------
    ' Function Name :ProcRetKeyFldValFrmSes (Sub Procedure) 
    ' Parameters    : Key Words as string having the SAC, firstkey field value and 2nd
    '                 key .......There may be more key (Here System is having three key
    '                 fields)
    ' Purpose       : Procedure splits the key words based on the separator and assign
    '                 the values to control or call other function to set a value to a
    '                 control 
    ' Date          : 13 June 2005,31 May 2005
    ' ChangeHistory : 01/08/05 , function changed to sub
    '------------------------------------------------------------------------------
    Public Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)
        Try
            Dim strCollKeyVal() As String
            Dim intCnt, intLoopCtr As Integer

            ' After splitting on StrSeperator, part 2 is the toolbar action, part 4 goes to
            ' TXTRefiId and part 5 to TXTRefiAc. Part 3 and any parts past 5 are ignored here.
            strCollKeyVal = Split(KeyWords, StrSeperator)
            intLoopCtr = (strCollKeyVal.Length) - 1
            ' The loop stops at the last index present, so a short key string simply leaves the
            ' later fields untouched.
            For intCnt = 3 To intLoopCtr
                Select Case intCnt
                    Case 3 'BRCD
                    Case 4
                        CType(TXTRefiId, TTtext.FRW.TTtext).Text = strCollKeyVal(4).ToString
                    Case 5
                        CType(TXTRefiAc, TTtext.FRW.TTtext).Text = strCollKeyVal(5).ToString

                End Select
            Next

            ' A C action is kept in ToolTxt but runs toolbar action M, and an empty action becomes
            ' Z. For example, parts with C at 2, R1 at 4 and AC9 at 5 fill both text boxes and
            ' call FnToolbarActions("M", True). With fewer than three parts, ToolTxt is set to Z
            ' without any toolbar call.
            If strCollKeyVal.Length > 2 Then
                Select Case strCollKeyVal(2)
                    Case "C"
                        ToolTxt.Value = strCollKeyVal(2)
                        Call FnToolbarActions("M", True)
                    Case ""
                        ToolTxt.Value = "Z"
                        Call FnToolbarActions("Z", True)
                    Case Else
                        ToolTxt.Value = strCollKeyVal(2)
                        Call FnToolbarActions(ToolTxt.Value, True)
                End Select

            Else
                ToolTxt.Value = "Z"
            End If


        Catch
            Throw
        End Try
    End Function

    '------------------------------------------------------------------------------
    ' Function Name : FnAsgnSessionVar
    ' Parameters    : 
    ' Purpose       : 
    ' Date          : 03/06/2006
    '------------------------------------------------------------------------------
    Public Function FnAsgnSessionVar()
        Try

            '15/11/2006
            If ViewState("OprtnTagTemp") <> Nothing Then
                ' Uses the first letter of OprtnTagTemp when it is set, otherwise the first letter
                ' of evOprtnTag. A G is stored as N, so "GX" gives N and "M1" gives M.
                ' FnRetSessionVar reads ParentPgAction back.
                If Left(CType(ViewState("OprtnTagTemp"), String), 1) = "G" Then
                    Session("ParentPgAction") = "N"
                Else
                    Session("ParentPgAction") = Left(CType(ViewState("OprtnTagTemp"), String), 1)
                End If
            Else
                If Left(CType(FnRtnColValue("evOprtnTag"), String), 1) = "G" Then
                    Session("ParentPgAction") = "N"
                Else
                    Session("ParentPgAction") = Left(CType(FnRtnColValue("evOprtnTag"), String), 1)
                End If
            End If
        Catch
            Throw
        End Try
    End Function
    '------------------------------------------------------------------------------
    ' Function Name : FnRetSessionVar
    ' Parameters    : 
    ' Purpose       : 
    ' Date          : 03/06/2006
    '------------------------------------------------------------------------------
    Public Function FnRetSessionVar()
        Try
            ' The stored action letter is restored to both the hidden toolbar field and
            ' evOprtnTag, and FnAssignToDataset then refreshes the collection from the page.
            ToolTxt.Value = Session("ParentPgAction")
            FnChangeColValues("evOprtnTag", ToolTxt.Value, False)

            FnAssignToDataset()

        Catch
            Throw
        End Try
    End Function

    '------------------------------------------------------------------------------
    ' Function Name : FnSaveValues()
    ' Parameters    : Nil
    ' Function      : Saves the values by calling the object OM routine
    ' Date          : 31/05/2005
    '------------------------------------------------------------------------------
    Public Function FnSaveValues()


        Try
            Dim strSavTyp(), StrMessage As String

            '29 Jun 2006
            FnGridUpdate()
            ' FnGridUpdate and FnAssignToDataset run before FuncSetXMLString reads ColnEntVar and
            ' dsFlds, so whatever they write is part of the save request.
            FnAssignToDataset()

            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            strSavTyp = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            ' The reply needs at least two elements. Element 1 is the returned XML, merged back
            ' into the same collections, and element 0 is the message passed to the caller.
            objXmlMsg.FuncGetXMLString(strSavTyp(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            StrMessage = strSavTyp(0)
            FnExecuteTask(False)

            ' The detail grid is emptied after every save, so it only shows data again after a
            ' later fetch rebinds it.
            gridclaimDet.DataSource = Nothing
            gridclaimDet.Columns.Clear()
            Return StrMessage
        Catch
            Throw
        End Try
    End Function


    Public Function FnRetValues() As String
        Try
            Dim strFet() As String
            Dim StrMessage As String

            gridclaim.Visible = True
            gridclaimDet.Visible = True

            FnAssignToDataset()

            FnRetriveFromDs()

            ' Two round trips run in order: first the claim-process event on the business object,
            ' then the normal record fetch further down.
            strFet = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), _
                                                       "BTNClaimProcess_new", _
                                                       "ServerClick", blnAllowOverride)
            ' Only a "-1" first element refreshes the grids and totals. Any other code leaves them
            ' as they were, and the fetch below still runs.
            If strFet(0) = "-1" Then
                dsclaim = objTdll.FnXMLToDS(strFet(1), "")
                gridclaim.DataSource = dsclaim.Tables("GRID_DETAIL")
                gridclaim.DataBind()
                Dim clmGrid As DataSet


                Dim clmListDS As DataSet
                Dim tbl As DataTable
                Dim tbl1 As DataTable
                clmGrid = dsclaim.Copy()
                ' A copy of the reply DataSet is kept as XML in btnHidden, so the grid data
                ' travels with the page to the next postback.
                btnHidden.Value = clmGrid.GetXml()
                gridclaimDet.DataSource = clmGrid.Tables("Table1")

                gridclaimDet.DataBind()
                Dim objStrManip As New WELNONOFRW.FRW.TTDeveloper.StrManip
                clmListDS = New DataSet
                tbl = New DataTable
                tbl1 = New DataTable
                Dim total As Double = 0.0

                Dim hiddenDS As DataSet = objStrManip.FnXMLToDS(btnHidden.Value, "")

                clmListDS = hiddenDS
                tbl1 = hiddenDS.Tables("Table1")

                Dim inti As Integer

                ' Grid item i is read from row i of Table1, which relies on the bound grid showing
                ' each Table1 row in order. For example, Totos values 100.5 and 49.5 put "150" in
                ' both amount boxes.
                For inti = 0 To gridclaimDet.Items.Count - 1
                    total = total + Convert.ToDouble(clmGrid.Tables("Table1").Rows(inti).Item("Totos"))
                Next inti
                TXTClaimAmt.Text = CStr(total)
                TTNTotAmt.Text = CStr(total)

            End If
            ' The page is copied into the collections again so that the fetch request reflects the
            ' controls as they stand after the grids were rebound.
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            strFet = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strFet(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            StrMessage = strFet(0)
            FnExecuteTask(False)
            Return StrMessage

        Catch
            Throw
        End Try
    End Function

    Public Function FuncGetXMLString(ByVal strXMLString As String)

        Try
            Dim strXMLheaderString As String
            Dim strTempString As String

            ' The header length is the position of "<gridclaimdet>" plus 15. If the tag starts at
            ' 10, the header is 25 characters. If "<GRID>" is at 30 and "</GRID>" at 200, the
            ' fragment is the 175 characters starting at 30.
            strXMLheaderString = Mid(strXMLString, 1, (InStr(strXMLString, "<gridclaimdet>") + 15)) 'Header
            strTempString = Mid(strXMLString, InStr(strXMLString, "<GRID>"), (InStr(strXMLString, "</GRID>") - Len(strXMLheaderString)) + 0)  'Details array
            ' The cut fragment is left in strXMLHeader1 for FnGetUnauthorised to turn into a
            ' DataSet.
            strXMLHeader1 = strTempString
        Catch ex As Exception
            Throw
        End Try
    End Function
    '------------------------------------------------------------------------------
    ' Function Name : FnGetUnauthorised()
    ' Parameters    : Nil
    ' Purpose       : To check whether there is any unauthorised record
    ' Date          : 31/05/2005
    '------------------------------------------------------------------------------
    Public Function FnGetUnauthorised() As String
        Try
            Dim StrMessage As String

            gridclaim.Visible = True
            gridclaimDet.Visible = True

            FnAssignToDataset()

            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim strFet() As String = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            ' The full reply is merged into the field collection first. Only after that is the
            ' GRID fragment cut out for the grids.
            objXmlMsg.FuncGetXMLString(strFet(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            'To call the overloaded method to avoid value replace from DB
            FuncGetXMLString(strFet(1))

            dsclaim = objTdll.FnXMLToDS(strXMLHeader1, "")

            Dim clmGrid As DataSet
            clmGrid = dsclaim.Copy()
            ' As in FnRetValues, GRID_DETAIL feeds the summary grid, Table1 feeds the detail grid,
            ' and the XML copy is kept in btnHidden.
            btnHidden.Value = clmGrid.GetXml()
            gridclaim.DataSource = clmGrid.Tables("GRID_DETAIL")
            gridclaim.DataBind()
            gridclaimDet.DataSource = clmGrid.Tables("Table1")
            gridclaimDet.DataBind()
            StrMessage = strFet(0)
            FnExecuteTask(False)
            Return StrMessage
        Catch
            Throw
        End Try
    End Function
    '------------------------------------------------------------------------------
    ' Function Name : FnGetHistoryValues()
    ' Parameters    : Nil
    ' Function      : Returns the values from last history record
    ' Date          : 05/07/2005
    '------------------------------------------------------------------------------
    Public Function FnGetHistoryValues() As String
        Try
            Dim strFet() As String
            Dim StrMessage As String
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ' This code is the same as FnGetDraftValues. Which record comes back is not chosen
            ' here but depends on the values in ColnEntVar and dsFlds when the request is built.
            strFet = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strFet(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            StrMessage = strFet(0)
            FnExecuteTask(False)
            Return StrMessage
        Catch
            Throw
        End Try
    End Function
    '------------------------------------------------------------------------------
    ' Function Name : FnGetDraftValues()
    ' Parameters    : Nil
    ' Function      : Returns the Draft values if any
    ' Date          : 05/07/2005
    '------------------------------------------------------------------------------
    Public Function FnGetDraftValues() As String
        Try
            Dim strFet() As String
            Dim StrMessage As String

            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ' The reply is merged into the same collections the page reads from, so any draft
            ' values replace the current field values before FnExecuteTask runs.
            strFet = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strFet(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            StrMessage = strFet(0)
            FnExecuteTask(False)
            Return StrMessage
        Catch
            Throw
        End Try
    End Function
    '------------------------------------------------------------------------------
    ' Function Name : FnDeleteValues()
    ' Parameters    : Nil
    ' Purpose       : Deletes the record 
    ' Date          : 31/05/2005
    '------------------------------------------------------------------------------
    Public Function FnDeleteValues() As String
        Try
            Dim strDelTyp() As String
            Dim StrMessage As String
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ' The delete goes through the same request and reply cycle as a save. The returned XML
            ' is still merged back, so the field collection holds whatever the business object
            ' sends after the delete.
            strDelTyp = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strDelTyp(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            StrMessage = strDelTyp(0)
            FnExecuteTask(False)
            Return StrMessage
        Catch
            Throw
        End Try
    End Function
End Class


'********************************  CODE END *********************************
