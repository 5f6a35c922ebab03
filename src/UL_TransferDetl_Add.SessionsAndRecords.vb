Imports System.Xml
'''************************************
'''* Page Name: UL_TransferDetl_Add(MemberhipTransferDetl)
''Form id is M00002
'''* Purpose: Main data form 
'''************************************
'''Changes from generated version : Changed the session variable to "TBLCOMPANY"
'''Date : 5 May 2006  
'''************************************
Partial Public Class UL_TransferDetl_Add
    Inherits System.Web.UI.Page

    '''*******************************************************************************
    '''Function Name : FnInitScrSessions
    '''Arguments     : None 
    '''Purpose       : Initialises  ScreenName And Page ModuleID 
    '''Date-Modification 
    '''06-Sep-2006   :Made changes as an when the change in streaming core XML is made
    '*******************************************************************************
    Private Function FnInitScrSessions()
        Try
            ' The previous hidden value is kept before the field is rebuilt, because each part
            ' missing from the address falls back to the same position of that earlier value. The
            ' field ends up as four parts, MID|SCR|MPT|ACR, so the navigation state survives
            ' postbacks that carry no query string.
            Dim StrPreVal As String = HdnPageQryStrVal.Value

            ' A missing key compares equal to "" in Visual Basic, so an absent parameter also
            ' takes the fallback.
            If Request.QueryString("MID") <> "" Then
                HdnPageQryStrVal.Value = Request.QueryString("MID") & "|"
            Else
                HdnPageQryStrVal.Value = FnRetPageHdnVal(StrPreVal, 1) & "|"
            End If
            If Request.QueryString("SCR") <> "" Then
                HdnPageQryStrVal.Value += Request.QueryString("SCR") & "|"
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(StrPreVal, 2) & "|"
            End If
            If Request.QueryString("MPT") <> "" Then
                HdnPageQryStrVal.Value += Request.QueryString("MPT") & "|"
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(StrPreVal, 3) & "|"
            End If
            If Request.QueryString("ACR") <> "" Then
                ' ACR is the last part, so no trailing "|" is added.
                HdnPageQryStrVal.Value += Request.QueryString("ACR")
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(StrPreVal, 4)
            End If
            ' HdnStrTag is overwritten only when the fourth part is non-empty, and otherwise keeps
            ' its earlier value.
            If FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) <> "" Then
                HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            End If
        Catch
            Throw
        End Try
    End Function

    '''*******************************************************************************
    '''Function Name : FnRtnBlnValue
    '''Arguments     : Ctrl
    '''Returns       : String
    '''Purpose       : Converts Boolean value to string  
    '''Date-Modification       
    '''06-Sep-2006   : Parameters Type And Purpose
    '*******************************************************************************
    Private Function FnRtnBlnValue(ByVal Ctrl) As String
        Try
            ' Ctrl is late bound and must expose Checked. Anything other than True gives "N".
            If Ctrl.Checked = True Then
                Return "Y"
            Else
                Return "N"
            End If
        Catch
            Throw
        End Try
    End Function

    '''*******************************************************************************
    '''Function Name : FnSetBlnValue
    '''Arguments     : Ctrl, Sctrl
    '''Returns       : None 
    '''Purpose       : Converts string   to Boolean value  
    '''Date-Modification       
    '''06-Sep-2006   :Added Parameters Type And Purpose
    '*******************************************************************************
    Private Function FnSetBlnValue(ByRef Ctrl As Object, ByVal CtrlValue As String)
        Try
            ' Only the exact value "Y" checks the control. Empty or any other value unchecks it.
            If CtrlValue = "Y" Then
                Ctrl.Checked = True
            Else
                Ctrl.Checked = False
            End If
        Catch
            Throw
        End Try
    End Function

    '''*******************************************************************************
    '''Function Name : FnChkDBNull
    '''Arguments     : strValue, StrType
    '''Returns       : Trimmed value without line breaks
    '''Purpose       : Checks Database field value 
    '''Date-Modification 
    '''06-Sep-2006   :Added Parameter Type And Purpose
    '*******************************************************************************
    Public Function FnChkDBNull(ByVal strValue, ByVal StrType)
        Try
            Select Case UCase(Trim(StrType))
                Case UCase("String")
                    ' Only these listed types have DBNull replaced, with "" for String and 0 for
                    ' the numeric names.
                    If IsDBNull(strValue) Then
                        strValue = ""
                    End If
                Case UCase("Int16"), UCase("Int32"), UCase("Int64"), UCase("Double")
                    If IsDBNull(strValue) Then
                        strValue = 0
                    End If
            End Select
            ' Line breaks are removed rather than replaced by a space, so "a" CR LF "b" becomes
            ' "ab". A numeric 0 comes back as the string "0".
            strValue = Replace(strValue, Chr(13) & Chr(10), "")
            strValue = Replace(strValue, Chr(13), "")
            strValue = Replace(strValue, Chr(10), "")
            Return Trim(strValue)
        Catch
            Throw
        End Try
    End Function

    '''*******************************************************************************
    '''Function Name : FnVerifyChildPage
    '''Arguments     : None
    '''Purpose       : IT CHECKS WHETHER(BLNCHILDPAGE) CURRENT PAGEIS PARENT OR CHILD PAGE
    '''Date-Modification 
    '''06-Sep-2006   : Parameters Type And Purpose
    '*******************************************************************************
    Private Function FnVerifyChildPage()
        Try
            ' An absent CHILD parameter means a parent page. A value other than "YES" or "NO"
            ' leaves IsChildPage as it already is.
            If Request.QueryString("CHILD") Is Nothing Then
                IsChildPage = False
            ElseIf Request.QueryString("CHILD") = "YES" Then
                IsChildPage = True
            ElseIf Request.QueryString("CHILD") = "NO" Then
                IsChildPage = False
            End If
            ' This is kept in ViewState so postbacks without the query string still know the page
            ' kind.
            ViewState("IsChildPage") = IsChildPage
        Catch
            Throw
        End Try
    End Function

    '''*******************************************************************************
    '''Function Name : FnGetItAction
    '''Arguments     : None
    '''Purpose       : it will get the action ,screen name, pageno and key field value  from its parent
    '''Date-Modification 
    '''06-Sep-2006   :added parameters type and purpose
    '*******************************************************************************
    Private Function FnGetItAction()
        Try
            Dim StrScrId As String
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            ' Both session keys are prefixed with the screen part of the hidden value, so each
            ' screen reads only its own parent entries. Both keys must be present before anything
            ' is restored.
            If Not Session(StrScrId & "PrntTlBarAXN") Is Nothing Then
                If Not Session(StrScrId & "CALLED") Is Nothing Then
                    ' The operation tag is set before the key fields are restored, because
                    ' restoring also runs the toolbar actions.
                    FnChangeColValues("evOprtnTag", Session(StrScrId & "PrntTlBarAXN"), False)
                    ProcRetKeyFldValFrmSes(Session(StrScrId & "CALLED"))
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    '''*******************************************************************************
    '''Function Name : FnOMTaskGroupsProp
    '''Arguments     : TblOmTask related dataset
    '''Returns       : String
    ''' Purpose       : TO PREPARE REQUIRED STRING BASED ON CONTROL'S ATTRIBUTES 
    ''' stores in viewstate, Behaviour of every control on page,based on its Attributes 
    ''' as OMTASK contains for every attribute equal to "ATTRIBID"  
    ''' Date-Modification 
    '''06-Sep-2006   : Parameters Type And purpose 
    '*******************************************************************************
    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String
        Try
            Dim IntCnt As Integer
            Dim StrTempStr, StrCtlID As String
            For IntCnt = 0 To dsFlds.Tables.Item("TBLOMTASK").Rows.Count - 1
                With dsFlds.Tables("TBLOMTASK").Rows(IntCnt)
                    StrCtlID = ""
                    StrCtlID = Trim(FnChkDBNull(.Item("CTLID"), "String"))
                    Dim StrCntrlEnbl As String = LCase(Trim(FnChkDBNull(.Item("ENABLE"), "String")))
                    Dim bVisible As String = LCase(Trim(FnChkDBNull(.Item("VISIBLE"), "String")))
                    Dim strReadonly As String = LCase(Trim(FnChkDBNull(.Item("READONLY"), "String")))
                    Dim StrRowHide As String = LCase(Trim(FnChkDBNull(.Item("ROWHIDE"), "String")))
                    Dim StrClear As String = LCase(Trim(FnChkDBNull(.Item("CLEARCTL"), "String")))
                    Dim strFocus As String = Trim(FnChkDBNull(.Item("FOCUSTOCTRL"), "String"))
                    If StrCtlID <> "" Then
                        ' Each row with a non-empty CTLID adds one script line. For example, CTLID
                        ' "TXTEmpNo" with ENABLE "Y" and the other flags "N" gives
                        ' FnTaskGroupsProp('TXTEmpNo','y','n','n','n','n'). The flag values are
                        ' lowercased, but the control id is not.
                        StrTempStr = StrTempStr & "FnTaskGroupsProp('" & StrCtlID & "','" & StrCntrlEnbl & "','" & bVisible & "','" & strReadonly & "','" & StrRowHide & "','" & StrClear & "')" & vbCrLf
                        ' When several rows name a focus control, the last one wins.
                        If (strFocus <> "") Then ViewState("FocusToCtrl") = strFocus
                    End If
                End With
            Next
            ' With no rows, or no row with a CTLID, this returns Nothing, which the caller treats
            ' the same as an empty string.
            Return StrTempStr
        Catch
            Throw
        End Try
    End Function

    '''*******************************************************************************
    '''Function Name : FnGetOMTaskGroup 
    '''Arguments     : TblOmtask Related Dataset
    '''Returns       : N/A
    '''Purpose       : Get The String To Be Registered Via FnOMTaskGroupsProp() Function
    ''' Date-Modification 
    '''06-Sep-2006   : Parameters Type And Purpose
    '*******************************************************************************
    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet)
        Try

            Dim StrTemp As String
            StrTemp = FnOMTaskGroupsProp(dsFlds)
            If StrTemp <> "" Then
                If IsStartupScriptRegistered("OMTask") = False Then
                    ' ViewState is filled in both branches, and the second argument only tells
                    ' ProcRegStartOMTask whether an "OMTask" startup script is already registered.
                    ViewState("OMTaskGroup") = StrTemp
                    ProcRegStartOMTask(StrTemp, False)
                Else
                    ViewState("OMTaskGroup") = StrTemp
                    ProcRegStartOMTask(StrTemp, True)
                End If
                ' FocusToCtrl lives in ViewState, so a focus target stored on an earlier request
                ' is applied again unless a row replaces it.
                If ViewState("FocusToCtrl") <> Nothing Then
                    SetFocus(CStr(ViewState("FocusToCtrl")))
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    '''*******************************************************************************
    '''Function Name : FnAsgnCaptn 
    '''Arguments     : xmlDoc As XmlDocument, strCaptn, StrName, ResValue
    '''Returns       : String
    '''Purpose       : To Assign Caption Values To XmlDoc  and Returns ResValue As String 
    ''' Date-Modification 
    '''06-Sep-2006   : Added The Parameters and Purpose 
    '*******************************************************************************
    Private Function FnAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String
        Try
            Dim blnNodeAsgned As Boolean
            Dim XmlNodList As XmlNodeList
            Dim XmlNode As XmlNode
            blnNodeAsgned = False
            ' Nothing and "" compare equal here, so an empty ResValue leaves the document
            ' unchanged and strCaptn is returned.
            If ResValue <> Nothing Then
                XmlNode = xmlDoc.SelectSingleNode("DETAIL/Table[PageCtlName='" & StrName & "']/PageCtlName")
                If Not IsNothing(XmlNode) Then
                    ' Only the first PageCtlCaption under the Table whose PageCtlName equals
                    ' StrName is replaced.
                    XmlNodList = XmlNode.ParentNode.SelectNodes("PageCtlCaption")
                    If XmlNodList.Count > 0 Then
                        XmlNodList.Item(0).InnerText = ResValue
                        blnNodeAsgned = True
                    End If
                End If
            End If
            ' ResValue is returned only when a caption node was actually updated.
            If blnNodeAsgned = True Then
                Return ResValue
            Else
                Return strCaptn
            End If
        Catch
            Throw
        End Try
    End Function

    '''*******************************************************************************
    '''Function Name : FnAssgnSessValFrmOM 
    '''Arguments     : None
    '''Returns       : N/A
    '''Purpose       : Assigns Values From OM Thru Session Based On OMSessionValue Indicator 
    ''' Date-Modification 
    '''06-Sep-2006   : Assigned Type For ComArr And SessAttr  
    '*******************************************************************************
    Private Function FnAssgnSessValFrmOM()
        Try
            Dim IntCnt, IntCnt2 As Integer
            Dim ComArr() As String
            Dim SessAttr() As String
            If FnRtnColValue("evOMSessionValue") <> "" Then
                ' evOMSessionValue has the form "key|value,key|value". For example, "A|1,B|2" sets
                ' Session("A") = "1" and Session("B") = "2".
                ComArr = FnSplit(FnRtnColValue("evOMSessionValue"), ",")
                For IntCnt = 0 To ComArr.Length - 1
                    ' Empty entries, such as one left by a trailing comma, are skipped.
                    If ComArr(IntCnt) <> "" Then
                        ReDim SessAttr(2)
                        ' The Split result replaces the array from ReDim. Only the first two parts
                        ' are used, so "A|1|2" stores "1".
                        SessAttr = FnSplit(ComArr(IntCnt), "|")
                        If SessAttr(0) <> "" AndAlso SessAttr.Length > 1 Then
                            Session(SessAttr(0)) = SessAttr(1)
                        End If
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function

    ''''*******************************************************************************
    ''''Function Name :  FnSplit
    ''''Arguments     : Value, Splitter
    ''''Returns       : value separated here by ","
    ''''Purpose       : Gets Array From The Given String Separated By Given Splitter   
    ''''Date-Modification
    ''''06-Sep-2006   :changed parameters data types and purpose
    ''''*******************************************************************************
    Private Function FnSplit(ByVal Value As String, ByVal Splitter As String) As String()
        Try
            Dim StrArr() As String
            ' An empty input string yields one empty element rather than an empty array.
            StrArr = Split(Value, Splitter)
            Return StrArr
        Catch
            Throw
        End Try
    End Function

    ''' ******************************************************************************
    ''' Function Name : FnCtlSpecTasks
    ''' Arguments     : CtlID
    ''' Returns       : N/A
    ''' Purpose       : Fills the value Data to combo Boxes 
    ''' Date-Modification 
    ''' 06-Sep-2006   :added parameters type and purpose
    ''' ******************************************************************************
    Private Function FnCtlSpecTasks(ByVal CtlID As String)
        Try
            Select Case CtlID
                ' All three lists are filled with the same purpose, "WheRep". An unknown CtlID
                ' does nothing.
                Case "CBOOldHra"
                    FnFillcombo(CBOOldHra, "WheRep")
                Case "CBOProbation"
                    FnFillcombo(CBOProbation, "WheRep")
                Case "CBONewHra"
                    FnFillcombo(CBONewHra, "WheRep")
            End Select
        Catch
            Throw
        End Try
    End Function

    ''''*******************************************************************************
    ''''Function Name : FnRecModifyStatus
    ''''Arguments     : IsFrmErrMsg
    ''''Returns       : N/A
    ''''Purpose       : Toolbar Tag Change Logic Called Based On Whether It Is On Page Load Or From Error Message   
    '''Date-Modification
    '''06-sep-2006    : Parameter type and purpose
    '''               : Type for StrCtrlRec,StrOldRec  
    ''''*******************************************************************************
    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        Try
            Dim StrCtrlRec() As String
            Dim StrOldRec() As String
            If IsFrmErrMsg = False Then
                If HdnDynTlBrChange.Value <> "" Then
                    ' HdnDynTlBrChange holds "#"-separated parts whose first part is a toolbar
                    ' tag. On a normal load, a change whose tag differs from the current ToolTxt
                    ' is parked in ViewState and the hidden field is cleared.
                    StrCtrlRec = Split(HdnDynTlBrChange.Value, "#")
                    If StrCtrlRec(0) <> ToolTxt.Value Then
                        ViewState("DynTlBar") = HdnDynTlBrChange.Value
                        HdnDynTlBrChange.Value = ""
                    End If
                End If
            Else
                ' On the error-message path, the parked change is put back only when its tag
                ' equals the current ToolTxt. It is then removed from ViewState so it is restored
                ' at most once.
                If ViewState("DynTlBar") <> "" Then
                    StrOldRec = Split(ViewState("DynTlBar"), "#")
                    If StrOldRec(0) = ToolTxt.Value Then
                        HdnDynTlBrChange.Value = ViewState("DynTlBar")
                        ViewState("DynTlBar") = ""
                    End If
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    ''' ******************************************************************************
    ''' Function Name : FnFillcombo
    ''' Arguments     : ctrlName, strPurpose
    ''' Returns       : combo box with values
    ''' Purpose       : Fills the combo box based on Function FnRtnListItem of the OM class 
    ''' Date-Modification 
    ''' 06-Sep-2006   : parameter type and purpose
    ''' ******************************************************************************
    Private Function FnFillcombo(ByVal ctrlName As System.Web.UI.WebControls.DropDownList, ByVal strPurpose As String)
        Try
            Dim dsLst As DataSet
            Dim strSelectedText As String
            Dim strSelectedValue As String
            strSelectedText = "<Select>"
            strSelectedValue = ""
            ' The timestamp is set before the request is serialised so the list request carries
            ' the current time.
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            dsLst = objTdll.FnXMLToDS(objOMan.FnRtnListItem(strPurpose, objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)), "")
            ' The current selection is read before Items.Clear, which would otherwise lose it. It
            ' is restored by value after the list is rebuilt.
            If Not IsNothing(ctrlName.SelectedItem) Then
                strSelectedText = ctrlName.SelectedItem.Text
                strSelectedValue = ctrlName.SelectedItem.Value
            End If
            ctrlName.Items.Clear()
            ' The "<Select>" entry with an empty value is always first, so an empty selection
            ' always has an item to match.
            ctrlName.Items.Add(New System.Web.UI.WebControls.ListItem("<Select>", ""))
            If dsLst.Tables.Count > 0 Then
                With dsLst.Tables(0)
                    If .Rows.Count > 0 Then
                        Dim i As Int32
                        For i = 0 To .Rows.Count - 1
                            ' With two or more columns, column 0 is the text and column 1 the
                            ' value. With one column, column 0 is used for both.
                            If .Columns.Count > 1 Then
                                ctrlName.Items.Add(New System.Web.UI.WebControls.ListItem(.Rows(i)(0), .Rows(i)(1)))
                            Else
                                ctrlName.Items.Add(New System.Web.UI.WebControls.ListItem(.Rows(i)(0), .Rows(i)(0)))
                            End If
                        Next
                    End If
                End With
            End If
            ' The previously selected value is selected again when it is present in the refilled
            ' list. An empty previous value matches the "<Select>" entry
            ' added above.
            If Not IsNothing(ctrlName.Items.FindByValue(FnChkDBNull(strSelectedValue, "String"))) Then ctrlName.Items.FindByValue(FnChkDBNull(strSelectedValue, "String")).Selected = True
        Catch
            Throw
        End Try
    End Function

    '''*******************************************************************************
    '''Function Name : ProcRetKeyFldValFrmSes
    '''Arguments     : KeyWords 
    '''Returns       : None
    '''Purpose       : Gets Key Field Values From KeyWods Using String Array 
    ''' And On Receipt Of Key Value Enables The Corresponding Toolbar Actn   
    '''Date-Modification
    '''06-Sep-2006   : Added the parameter type and Purpose  
    '''------------------------------------------------------------------------------------------
    ''' 01-Oct-2006   : Added ScreenType parameter to call FnToolBarActions
    '*******************************************************************************
    Public Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)
        Try
            Dim StrSecondArr() As String
            Dim I As Integer

            StrSecondArr = Split(KeyWords, StrSeperator)

            ' Only the element at index 3 is used, as the employee number. The loop never acts on
            ' later elements.
            For I = 3 To StrSecondArr.Length - 1
                If I = 3 Then
                    CType(TXTEmpNo, System.Web.UI.WebControls.TextBox).Text = StrSecondArr(3).ToString
                End If

            Next
            If StrSecondArr.Length > 2 Then
                ' Element 2 is the toolbar action. "C" stays in ToolTxt but runs the toolbar as
                ' "M". An empty action becomes "Z". For example, parts (a, b, "C", "1001") give
                ' employee number "1001", ToolTxt "C" and toolbar actions for "M".
                Select Case StrSecondArr(2)
                    Case "C"
                        ToolTxt.Value = StrSecondArr(2)
                        FnToolbarActions("M", True)
                    Case ""
                        ToolTxt.Value = "Z"
                        FnToolbarActions("Z", True)
                    Case Else
                        ToolTxt.Value = StrSecondArr(2)
                        FnToolbarActions(ToolTxt.Value, True)
                End Select
            Else
                ' With fewer than three parts, ToolTxt is set to "Z" but FnToolbarActions is not
                ' called.
                ToolTxt.Value = "Z"
            End If
        Catch
            Throw
        End Try
    End Function

    '''*******************************************************************************
    '''Function Name : FnAsgnSessionVar
    '''Arguments     : None
    '''Returns       : None  
    '''Purpose       : This Function Will Do the Assigning The Parent Form Taskbaraction
    '''Date-Modification
    '''06-Sep-2006   : ParentStatus Changed To Parent Taskbar Action
    ''' 
    ''' 19-SEP-2006  : The Borwser Back Button Testing Issue Handled By Adding The 
    '''                Assigning Of Parent Taskbar Action 
    '*******************************************************************************
    Public Function FnAsgnSessionVar()
        Try
            ' The saved OprtnTagTemp takes precedence over evOprtnTag. An empty value compares
            ' equal to Nothing and falls through to evOprtnTag.
            If ViewState("OprtnTagTemp") <> Nothing Then
                ' Only the first character is kept, and "G" is passed to the parent as "N". For
                ' example, "GX" gives "N" and "MX" gives "M".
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

    '''*******************************************************************************
    '''Function Name : FnRetSessionVar
    '''Arguments     : None
    '''Returns       : None 
    '''Purpose       : Restores The Toolbar Action From The Parent Page Action 
    '''*******************************************************************************
    Public Function FnRetSessionVar()
        Try
            ' Screen type "V" always forces view mode, whatever action the parent left in session.
            If StrScrType = "V" Then
                ToolTxt.Value = "V"
            Else
                ToolTxt.Value = Session("ParentPgAction")
            End If
            ' The restored action is written to evOprtnTag and then to the dataset, so the next
            ' message sent carries it.
            FnChangeColValues("evOprtnTag", ToolTxt.Value, False)
            FnAssignToDataset()
        Catch
            Throw
        End Try
    End Function

    '''*******************************************************************************
    '''Function Name : FnSaveValues 
    '''Arguments     : None
    '''Returns       : XmlStr 
    '''Purpose       : Assigns All Control Values To Form Dataset 
    ''' And Assign The Updated DS To XML Document and Inititalises 
    ''' OM Class For Connection Creation, Invokes OM SetToDB Function  
    '''Date-Modification
    '''06-Sep-2006   : Added The Return Type As String
    '''*******************************************************************************
    Public Function FnSaveValues()
        Try
            'Rearranged Fnsavevalues,fngetvalues,fnretvalues,fngetAuthvalues,fngetUnAuthvales,fngetUnAuthvalues,fngetHistValues logic
            ''Note 01-Nov-2006 
            Dim StrArr() As String
            ' Control values must reach the dataset before the timestamp is set and the message is
            ' serialised, or stale values would be sent.
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ' Element 0 of the reply is returned to the caller. Element 1 is XML that is parsed
            ' back into ColnEntVar and dsFlds, so the page state afterwards reflects the business
            ' layer's answer.
            StrArr = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            Return StrArr(0)

        Catch
            Throw
        End Try
    End Function

    '''*******************************************************************************
    '''Function Name : FnRetValues
    '''Arguments     : None 
    '''Returns       : XML String 
    '''Purpose       : Assigns The Form DS Values To XMLString, Initialises The Om Class
    ''' For Connection Creation And Invokes Om Fetch From DB Function 
    '''Date-Modification
    '''06-Sep-2006   : Added The Return Type As String
    '*******************************************************************************
    Public Function FnRetValues() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim StrArr() As String
            ' The fetch functions in this file all make the same FnFetchFrmDB call. Any difference
            ' between them comes only from the entity values set before the call.
            StrArr = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrArr(1%), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            Return StrArr(0%)
        Catch
            Throw
        End Try
    End Function

    ''' Purpose      :It fetches the values from the database and it return dataset
    ''' Date         :09-NOV-2006 
    ''' Arguments    :None
    ''' Return Values:dataset
    ''' Modifications:None
    Public Function FnGetUnauthorised() As String
        Try

            Dim StrArray() As String
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            StrArray = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrArray(1%), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            Return StrArray(0%)
        Catch
            Throw
        End Try
    End Function

    ''' Purpose      :It fetches the values from the database and it return dataset
    ''' Date         :09-NOV-2006 
    ''' Arguments    :None
    ''' Return Values:dataset
    ''' Modifications:None
    Public Function FnGetHistoryValues() As String
        Try
            Dim StrArray() As String   'Rearranged Fnsavevalues,fngetvalues,fnretvalues,fngetAuthvalues,fngetUnAuthvales,fngetUnAuthvalues,fngetHistValues logic
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            StrArray = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrArray(1%), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            Return StrArray(0%)
        Catch
            Throw
        End Try
    End Function

    ''' Purpose      :It fetches the values from the database and it return dataset
    ''' Date         :09-NOV-2006 
    ''' Arguments    :None
    ''' Return Values:dataset
    ''' Modifications:None 
    Public Function FnGetDraftValues() As String
        Try
            Dim StrArray() As String
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            StrArray = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrArray(1%), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            Return StrArray(0%)

        Catch
            Throw
        End Try

    End Function

    ''''*******************************************************************************
    ''''Function Name : FnDeleteValues
    ''''Arguments     : None
    ''''Returns       : Xml DS String
    ''''Purpose       : This Function Will Do The Assigning Of Dataset Values To XMLString Form Document
    '''' Initialises Om Class Obj For Connection Creation 
    '''' Invokes The OM Delete From DB  Function    
    ''''*******************************************************************************
    Public Function FnDeleteValues() As String
        Try

            Dim StrArr() As String
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ' This follows the same order as the save: controls to dataset, timestamp, serialise,
            ' then parse the reply back into the page structures.
            StrArr = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrArr(1%), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            Return StrArr(0%)
        Catch
            Throw
        End Try
    End Function

End Class
