#Region "Imports"
Imports System
Imports System.Data
Imports System.IO
Imports System.Web
Imports System.Web.UI    '' for page
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Xml.XPath
Imports System.Configuration
Imports System.Xml
Imports System.Web.Configuration
Imports System.ComponentModel
Imports System.Resources
Imports System.Web.HttpServerUtility
Imports System.Xml.Xsl
Imports TTDataAccess
Imports Microsoft.VisualBasic
Imports TTUtils
Imports TTConstants
Imports System.Math
#End Region

Partial Public Class UL_DividendEntry_Add
    Inherits System.Web.UI.Page
#Region "MyPage Procedures"

#Region "Free Text Procedures"

    ''' <summary>
    ''' Rebuilds HdnPageQryStrVal as "MID|SCR|MPT|ACR", with no separator after the fourth part. A
    ''' part missing from the query string falls back to FnRetPageHdnVal of the previous value at
    ''' the same position, 1 to 4.
    ''' </summary>
    Private Function FnInitScrSessions()
        Try
            Dim s As String
            ' The old value has to be taken before the field is overwritten, because every
            ' fallback below reads from s.
            s = HdnPageQryStrVal.Value     'store the cuurent query string properties
            'Check the MID in the query string. If it presents,do not add it, it will come by default
            If Not Request.QueryString("MID") = "" Then
                HdnPageQryStrVal.Value = Request.QueryString("MID") + "|"
            Else
                HdnPageQryStrVal.Value = FnRetPageHdnVal(s, 1) + "|"
            End If

            'Check the SCR in the query string. If it presents,do not add it, it will come by default
            If Not Request.QueryString("SCR") = "" Then
                HdnPageQryStrVal.Value += Request.QueryString("SCR") + "|"
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(s, 2) + "|"
            End If

            If Not Request.QueryString("MPT") = "" Then
                HdnPageQryStrVal.Value += Request.QueryString("MPT") + "|"
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(s, 3) + "|"
            End If

            If Not Request.QueryString("ACR") = "" Then
                HdnPageQryStrVal.Value += Request.QueryString("ACR")
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(s, 4)
            End If


            '********** Set page title ****************
            If Not FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) = "" Then
                HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            End If

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Fn used to return y/N based on the checked value of the control
    ''' the type of object
    ''' </summary>
    ''' <param name="Ctrl">control's object</param>
    ''' <returns>returns Y/N</returns>
    ''' <remarks>
    ''' generallly applicable for radiobuttom,checkbox controls
    ''' </remarks>
    Private Function FnRtnBlnValue(ByVal Ctrl As Object) As String
        ' Ctrl is late bound, so an object without a Checked member fails at run time. Only True
        ' gives "Y".
        Try
            ''Check whether the value from that control is true 
            If (Ctrl.Checked = True) Then
                FnRtnBlnValue = "Y"

            Else
                ''if not true then return N
                FnRtnBlnValue = "N"
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Fn used to set check or uncheck a control based on the value passed
    ''' </summary>
    ''' <param name="Ctrl">control's object</param>
    ''' <param name="CtrlValue">value y/N passed </param>        
    ''' <remarks>
    ''' generallly applicable for radiobuttom,checkbox controls
    ''' </remarks>
    Private Function FnSetBlnValue(ByRef Ctrl As Object, ByVal CtrlValue As String)
        ' Any value other than "Y", including an empty string, unchecks the control.
        Try
            ''' Checks whether the value is Y then assigns true or else false
            If (CtrlValue = "Y") Then
                ''sets 'true' for True Condition
                Ctrl.Checked = True
            Else
                ''sets 'false' for other condition
                Ctrl.Checked = False
            End If
        Catch
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Returns empty space if data is DB null
    ''' </summary>
    ''' <param name="strValue"></param>
    ''' <param name="StrType"></param>
    ''' <returns></returns>
    Public Function FnChkDBNull(ByVal strValue, ByVal StrType)
        ' StrType is matched after trimming and ignoring case. DBNull becomes "" for String and 0
        ' for the numeric types. CR and LF are then stripped and the value trimmed, so "Abc"
        ' followed by CR, LF and a space returns "Abc".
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
            'Added for removing new line ,carriage return from description
            strValue = Replace(strValue, vbCrLf, "")
            strValue = Replace(strValue, vbCr, "")
            strValue = Replace(strValue, vbLf, "")
            Return Trim(strValue)
        Catch
            Throw
        End Try
    End Function


    'To verify whether  the page accessed is child / parent
    Private Function FnVerifyChildPage()
        '   Object Name   :  FnVerifyChildPage
        '   Purpose       : This function used to verify wheather the page is accessed as child 
        Try

            ' A CHILD value other than "YES" or "NO" leaves IsChildPage as it was; ViewState keeps
            ' the result across postbacks.
            If (Request.QueryString("CHILD") Is Nothing) Then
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


    'populate the value from parent if child is opened with related data
    Private Function FnGetItAction()
        '   Object Name   :  FnGetItAction
        '   Purpose       : This function used to get the item code from the parent 
        '                       into the relevent ItCode in the child if the page is opened with Add with related data
        Try
            Dim strScrId As String
            Dim arrParams() As String
            ' Both session keys are prefixed with the screen id, the second part of
            ' HdnPageQryStrVal, and both must be set before the parent action is applied.
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not (Session(strScrId & "PrntTlBarAXN")) Is Nothing Then
                If Not (Session(strScrId & "CALLED")) Is Nothing Then
                    FnChangeColValues("evOprtnTag", CStr(Session(strScrId & "PrntTlBarAXN")), False)
                    ProcRetKeyFldValFrmSes(CStr(Session(strScrId & "CALLED")))
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    'For populating Task Groups from the OM.

    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String
        ' Builds one FnTaskGroupsProp(...) script line per row that has a CTLID, with the flag
        ' values lowercased. With no rows the result is Nothing, which compares equal to "" at the
        ' caller.
        Try
            Dim iCount, iOmtGp As Integer
            Dim strCtlID, strFocusCtrl, strScript As String
            Dim blnEnb, blnVisb, blnRedOnly, blnRowHid, blnClrCtrl As String
            For iOmtGp = 0 To (dsFlds.Tables("TBLOMTASK").Rows.Count - 1)
                Dim drOmTGp As DataRow
                drOmTGp = dsFlds.Tables("TBLOMTASK").Rows(iOmtGp)
                strCtlID = ""
                strCtlID = Trim(CStr(FnChkDBNull(drOmTGp("CTLID"), "String")))
                blnEnb = LCase(Trim(CStr(FnChkDBNull(drOmTGp("ENABLE"), "String"))))
                blnVisb = LCase(Trim(CStr(FnChkDBNull(drOmTGp("VISIBLE"), "String"))))
                blnRedOnly = LCase(Trim(CStr(FnChkDBNull(drOmTGp("READONLY"), "String"))))
                blnRowHid = LCase(Trim(CStr(FnChkDBNull(drOmTGp("ROWHIDE"), "String"))))
                blnClrCtrl = LCase(Trim(CStr(FnChkDBNull(drOmTGp("CLEARCTL"), "String"))))
                strFocusCtrl = Trim(CStr(FnChkDBNull(drOmTGp("FOCUSTOCTRL"), "String")))
                If Not strCtlID = "" Then
                    FnOMTaskGroupsProp = FnOMTaskGroupsProp & "FnTaskGroupsProp('" & strCtlID & _
                                            "','" & blnEnb & "','" & blnVisb & "','" _
                                            & blnRedOnly & "','" & blnRowHid & "','" _
                                            & blnClrCtrl & "')" & vbCrLf

                    ' When several rows name a focus control, the last one wins in ViewState.
                    If Not strFocusCtrl = "" Then
                        ViewState("FocusToCtrl") = strFocusCtrl
                        SetFocus(strFocusCtrl)
                    End If
                End If
                drOmTGp = Nothing
            Next
        Catch
            Throw
        End Try
    End Function

    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet)
        Try
            'Array prepared in the function FnOMTaskGroupsProp() are assigned to the ARRAY in 
            'the function ProcRegStartOMTask which is used to set the Enable,Visible and 
            'ReadOnly property of control inside responsegroup
            Dim strOMTask As String
            ' The script is kept in ViewState on both paths. The second argument is True only when
            ' an "OMTask" startup script is already registered.
            strOMTask = FnOMTaskGroupsProp(dsFlds)
            If Not strOMTask = "" Then
                If Not IsStartupScriptRegistered("OMTask") Then
                    ViewState("OMTaskGroup") = strOMTask
                    ProcRegStartOMTask(strOMTask, False)
                Else
                    ViewState("OMTaskGroup") = strOMTask
                    ProcRegStartOMTask(strOMTask, True) 'UpdatePnl 
                End If

            End If
        Catch
            Throw
        End Try
    End Function
    'the following procedure is used to reassign the the captions from the XML file so that it is not overridden by the 
    'database values

    Private Function FnAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String
        '   Object Name   :  FnAsgnCaptn
        '   Purpose       : Function used to reassign the the captions from the XML file so that it is not overridden by the 
        '                   database values
        Dim blnUpdated As Boolean = False
        Try            
            ' An empty ResValue also equals Nothing here, so it never replaces a caption.
            If Not (ResValue = Nothing) Then
                Dim xmlChildNodes As XmlNodeList
                Dim xmlNode As XmlNode
                Dim strExpr As String
                ' Only the first PageCtlCaption beside the matching PageCtlName is changed, and
                ' the change is made in the xmlDoc passed in.
                strExpr = "DETAIL/Table[PageCtlName='" & StrName & "']/PageCtlName"
                xmlNode = xmlDoc.SelectSingleNode(strExpr)
                If Not IsNothing(xmlNode) Then
                    xmlChildNodes = xmlNode.ParentNode.SelectNodes("PageCtlCaption")
                    If xmlChildNodes.Count > 0 Then
                        xmlChildNodes.Item(0).InnerText = ResValue
                        blnUpdated = True
                    End If
                End If
            End If
            ' The caller's caption comes back unchanged unless a node was actually updated.
            If blnUpdated Then FnAsgnCaptn = ResValue Else FnAsgnCaptn = strCaptn
           
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' evOMSessionValue is read as "key|value,key|value"; for example "A|1,B|2" sets
    ''' Session("A")="1" and Session("B")="2". Parts after a second "|" are ignored, and entries
    ''' without a "|" or with an empty key are skipped.
    ''' </summary>
    Private Function FnAssgnSessValFrmOM()
        '   Object Name   :  FnAssgnSessValFrmOM
        '   Purpose       : Fn used to assign session values From OM if any sessions are fired
        Try
            Dim iCnt As Integer
            Dim strValue, arrSess As String()
            If Not FnRtnColValue("evOMSessionValue") = "" Then
                arrSess = FnSplit(FnRtnColValue("evOMSessionValue"), ",")
                For iCnt = 0 To arrSess.Length - 1
                    If Not arrSess(iCnt) = "" Then
                        ReDim strValue(2)
                        strValue = FnSplit(arrSess(iCnt), "|")
                        If Not strValue(0) = "" AndAlso strValue.Length > 1 Then Session(strValue(0)) = strValue(1)
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnSplit(ByVal Value As String, ByVal Splitter As String) As String()
        '   Object Name   :  FnSplit
        '   Purpose       : Function used to Split a string
        Try
            Return Split(Value, Splitter)
        Catch
            Throw
        End Try
    End Function

    Private Function FnCtlSpecTasks(ByVal CtlID As String)
        '   Object Name   :  FnCtlSpecTasks
        '   Purpose       : Function used to implement the control specific execution
        Try
            Select Case CtlID

                ' Only CBOCyID has a specific task; it is refilled from the "cy" list.
                Case "CBOCyID"
                    FnFillcombo(CBOCyID, "cy")
            End Select
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' HdnDynTlBrChange holds "action#..."; only the part before the first "#" is compared with
    ''' ToolTxt.
    ''' </summary>
    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        'This function is used to handle the Changestatus label in toolbar
        'This function is called in 'FnAssignToCntrls' by passing argument Variable 'IsFrmErrMsg' with FALSE 
        'If the record_StatusToolbar is change status dynmic label is shown 
        '   Oustide the function,for other icons like save,cancel etc the label has to be hide
        '   The function is called from SHOW_ERROR_MESSAGE_COM() with argument TRUE to hide the DynTlBarChange
        '   and retain the Record_status_toolbar name
        'For detail See FS
        Try
            If Not IsFrmErrMsg Then
                If Not HdnDynTlBrChange.Value = "" Then

                    Dim arrRecModifyStat() As String
                    arrRecModifyStat = Split(HdnDynTlBrChange.Value, "#")
                    ' The value is parked in ViewState and hidden only when the current toolbar
                    ' action differs from the one it was set for.
                    If Not arrRecModifyStat(0) = ToolTxt.Value Then
                        ViewState("DynTlBar") = HdnDynTlBrChange.Value
                        HdnDynTlBrChange.Value = ""
                    End If

                End If

            Else
                If ViewState("DynTlBar") <> "" Then
                    Dim arrRecModifyStat() As String
                    arrRecModifyStat = Split(ViewState("DynTlBar"), "#")
                    ' On the error path it is restored only when the toolbar action matches the
                    ' parked one again.
                    If arrRecModifyStat(0) = ToolTxt.Value Then
                        HdnDynTlBrChange.Value = ViewState("DynTlBar")
                        ViewState("DynTlBar") = ""
                    End If
                End If
            End If

        Catch
            Throw
        End Try
    End Function

    Private Function FnFillcombo(ByVal ctrlName As System.Web.UI.WebControls.DropDownList, ByVal strPurpose As String) As Object
        'Purpose :           To fill country Name,City Name,State Name
        Dim iCount As Integer
        Dim strSelText As String = "<Select>"
        Dim strSelValue As String = ""
        Try
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim dsCombo As DataSet = objTdll.FnXMLToDS(objOMan.FnRtnListItem(strPurpose, objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)), "")
            ' The selection must be read before Items.Clear, which discards it.
            If Not IsNothing(ctrlName.SelectedItem) Then
                strSelText = ctrlName.SelectedItem.Text
                strSelValue = ctrlName.SelectedItem.Value
            End If
            ctrlName.Items.Clear()
            ctrlName.Items.Add(New ListItem("<Select>", ""))
            If dsCombo.Tables.Count > 0 Then
                Dim dtCapt As DataTable
                dtCapt = dsCombo.Tables(0)
                If dtCapt.Rows.Count > 0 Then
                    Dim iVal As Integer
                    For iCount = 0 To dtCapt.Rows.Count - 1
                        ' With two or more columns, column 0 is the text and column 1 the value;
                        ' with one column it serves as both.
                        If dtCapt.Columns.Count > 1 Then
                            ctrlName.Items.Add(New ListItem(dtCapt.Rows(iCount)(0), dtCapt.Rows(iCount)(1)))
                        Else
                            ctrlName.Items.Add(New ListItem(dtCapt.Rows(iCount)(0), dtCapt.Rows(iCount)(0)))
                        End If
                    Next
                End If
                dtCapt = Nothing
            End If
            ' The earlier selection is restored by value. With no earlier selection, strSelValue is
            ' "" and matches the "<Select>" item. A value no longer in the list makes FindByValue
            ' return Nothing, and nothing is selected again.
            If Not IsNothing(ctrlName.Items.FindByValue(CStr(FnChkDBNull(strSelValue, "String")))) Then ctrlName.Items.FindByValue(CStr(FnChkDBNull(strSelValue, "String"))).Selected = True
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Groups the transaction rows by CyID and sums TxnAmount per currency into ITEMDET rows; for
    ''' example rows USD 100, EUR 50 and USD 25 give USD 125 and EUR 50. DenAmt is always "0", and
    ''' TxnType comes from the first row seen for that currency.
    ''' </summary>
    Private Function FnFormDenomXML(ByVal objBOCtrl As TTBusnOptions, Optional ByVal objDenom As CyDenom = Nothing)
        'This will generate the multicurrnecy dataset and form the denom xml
        'Called from :FnChkBOEvents(),ProcRetKeyFldValFrmSes()
        Try
            Dim iCount, iMutCy, iNew, iOld, iAmtCount As Integer
            Dim blnExists As Boolean
            Dim dsDenom, dsMuti As DataSet
            Dim dblAmount As Double
            Dim dcColns As DataColumnCollection
            dsDenom = New DataSet
            dsMuti = New DataSet
            ' Nothing is built unless denominations are required and a CyDenom is passed in; the
            ' result is written only to objDenom.DenomDet.
            If objBOCtrl.IsDenomReq = TTBusnOptions.TTYesNo.Yes And Not IsNothing(objDenom) Then
                If Not objBOCtrl.GetXML = "" Then
                    dsMuti = New DataSet
                    dsMuti.Tables.Add("Table")
                    dcColns = dsMuti.Tables(0).Columns
                    dsMuti.Tables(0).TableName = "ITEMDET"
                    iAmtCount = 0
                    dsMuti.DataSetName = "DenomDet"
                    With dcColns
                        .Add("CyID", Type.GetType("System.String"))
                        .Add("Amount", Type.GetType("System.String"))
                        .Add("DenAmt", Type.GetType("System.String"))
                        .Add("TxnType", Type.GetType("System.String"))

                    End With
                    dsDenom = objTdll.FnXMLToDS(objBOCtrl.GetXML, "")
                    For iOld = 0 To dsDenom.Tables(0).Rows.Count - 1
                        If dsMuti.Tables(0).Rows.Count > 0 Then
                            blnExists = False
                            For iNew = 0 To dsMuti.Tables(0).Rows.Count - 1
                                If dsDenom.Tables(0).Rows(iOld)("CyID") = dsMuti.Tables(0).Rows(iNew)("CyID") Then
                                    dblAmount = CType(dsDenom.Tables(0).Rows(iOld)("TxnAmount"), Double) + dblAmount
                                    blnExists = True
                                    Exit For
                                Else
                                    dblAmount = CType(dsDenom.Tables(0).Rows(iOld)("TxnAmount"), Double)
                                End If
                            Next
                        Else
                            dblAmount = CType(dsDenom.Tables(0).Rows(iOld)("TxnAmount"), Double)
                        End If
                        If blnExists = False Then
                            Dim drM1 As DataRow
                            drM1 = dsMuti.Tables(0).NewRow
                            dsMuti.Tables(0).Rows.Add(drM1)
                            ' iAmtCount always equals the row count before this add, because rows
                            ' are added only here, so it indexes the row just added.
                            With dsMuti.Tables(0).Rows(iAmtCount)
                                .Item("CyID") = dsDenom.Tables(0).Rows(iOld)("CyID")
                                .Item("Amount") = dblAmount
                                .Item("DenAmt") = "0"
                                .Item("TxnType") = dsDenom.Tables(0).Rows(iOld)("Option")

                            End With
                            iAmtCount += 1
                        Else
                            ' For a currency already present, the running total is taken from the
                            ' stored Amount, not from dblAmount.
                            For iNew = 0 To dsMuti.Tables(0).Rows.Count - 1
                                If dsDenom.Tables(0).Rows(iOld)("CyID") = dsMuti.Tables(0).Rows(iNew)("CyID") Then
                                    dsMuti.Tables(0).Rows(iNew)("Amount") = CType(dsMuti.Tables(0).Rows(iNew)("Amount"), Double) + CType(dsDenom.Tables(0).Rows(iOld)("TxnAmount"), Double)
                                    dsMuti.Tables(0).Rows(iNew)("DenAmt") = "0"
                                End If
                            Next
                        End If
                    Next
                    objDenom.DenomDet = objTdll.FnXMLInAttrFrmt(dsMuti)
                End If
            End If
        Catch
            Throw
        End Try

    End Function
    Public Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)
        '   Object Name   :  ProcRetKeyFldValFrmSes
        '   Purpose       : Called when coming back from popup        

        Dim iCnt As Integer
        ' Item 2 is the parent action and items 3 to 7 go to the fields below. Later items are
        ' ignored, and missing ones just leave their fields unchanged.
        Dim strSesValues() As String = Split(KeyWords, StrSeperator)
        Try
            For iCnt = 3 To strSesValues.Length - 1
                Select Case iCnt
                    Case 3
                        'for resolving multiple tabs issue in MF
                        HDNOprBrID.Value = strSesValues(3).ToString()
                    Case 4
                        FnSetBlnValue(CHKCHKForIDH, strSesValues(4).ToString())
                    Case 5
                        TXTOprID.Text = strSesValues(5).ToString()
                    Case 6
                        LBLBusnDt.Text = strSesValues(6).ToString()
                    Case 7
                        TTNInsGrpID.Text = strSesValues(7).ToString()


                End Select
            Next

            If strSesValues.Length > 2 Then
                Dim StrParentAction As String = strSesValues(2)
                ' Parent action "C" becomes "M" and an empty action becomes "Z"; any other action
                ' is used as it is.
                Select Case StrParentAction
                    Case "C"
                        ToolTxt.Value = "M"
                    Case ""
                        ToolTxt.Value = "Z"
                    Case Else
                        ToolTxt.Value = strSesValues(2)
                End Select


                If Not Session("PRIMARYKEY") Is Nothing Then
                    HDN_HDU_PK_ID.Value = CType(Session("PRIMARYKEY"), String)

                    BtnParent.Visible = True
                    HDNQryVUAcronym.Value = CType(Session("ACRONYM"), String)
                    FnLoadBsnsOptns()
                    FnFormDenomXML(TTBIntAcctTxn)

                    FnToolbarActions(ToolTxt.Value, True)
                    TTBIntAcctTxn.ShowPending = "Y"
                End If
                ' Cleared here so that a later return to this page does not load the same key
                ' again.
                Session("PRIMARYKEY") = Nothing
            Else
                ToolTxt.Value = "Z"
            End If
        Catch
            Throw
        End Try
    End Function

    Public Function FnAsgnSessionVar()
        '   Object Name   :  FnAsgnSessionVar
        '   Purpose       : Function used for setting the session variable

        Try
            ' OprtnTagTemp takes precedence over evOprtnTag. Only the first character is stored,
            ' and "G" is stored as "N".
            If ViewState("OprtnTagTemp") <> Nothing Then
                If Left(CStr(ViewState("OprtnTagTemp")), 1) = "G" Then
                    Session("ParentPgAction") = "N"
                Else
                    Session("ParentPgAction") = Left(CStr(ViewState("OprtnTagTemp")), 1)
                End If
            ElseIf Left(FnRtnColValue("evOprtnTag"), 1) = "G" Then
                Session("ParentPgAction") = "N"
            Else
                Session("ParentPgAction") = Left(FnRtnColValue("evOprtnTag"), 1)
            End If
        Catch
            Throw
        End Try

    End Function

    Public Function FnRetSessionVar()
        '   Object Name   :  FnRetSessionVar
        '   Purpose       : Function used for getting the session variable
        Try
            ' Screen type "V" forces view mode whatever the parent stored in the session.
            If StrScrType = "V" Then
                ToolTxt.Value = "V"
            Else
                ToolTxt.Value = CType(Session("ParentPgAction"), String)
            End If

            FnChangeColValues("evOprtnTag", ToolTxt.Value, False)
            FnAssignToDataset()
            Exit Function
        Catch
            Throw
        End Try
    End Function

    Public Function FnSaveValues()
        '   Object Name   :  FnSaveValues
        '   Purpose       : Function used for assigning & calling the app server
        Try
            ' Controls are copied into the dataset before the request is built. The reply in
            ' strRes(1) is loaded back into ColnEntVar and dsFlds before FnExecuteTask runs, and
            ' strRes(0) is returned.
            FnAssignToDataset()
            ' The stamp is the date in Global_asax.DateFormat, two spaces, then the time of day as
            ' hh:mm:ss.fffffff.
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim strRes() As String
            strRes = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strRes(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnSaveValues = strRes(0)
            FnExecuteTask(False)
            Exit Function
        Catch
            Throw
        End Try
    End Function

    Public Function FnRetValues() As String
        '   Object Name   :  FnRetValues
        '   Purpose       : Function used for assigning & calling the app server
        Try

            ' Same order as FnSaveValues, but the record is fetched instead of saved.
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim strRes() As String
            strRes = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strRes(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnRetValues = strRes(0)
            FnExecuteTask(False)
            Exit Function
        Catch
            Throw
        End Try

    End Function

#End Region


#End Region

End Class
