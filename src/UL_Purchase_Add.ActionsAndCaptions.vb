Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Xml
Imports System.Data
Partial Public Class UL_Purchase_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' This Function gets all the latest session values
    ''' like Bank name,company name,product name
    ''' </summary>
    Private Sub ProcRefreshSessions()
        Try
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            ''            ''Retrieve Session values & Assign to Variables           ''
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            'GET the language set at browser level
            If Not IsNothing(Session("evUsrBrwLang")) Then
                strlang = Session("evUsrBrwLang")
            Else
                ' The branch default is used when no browser language is stored in the session.
                strlang = Session("evBrDefLangId")
            End If
            ''Assign business date from session object to label control
            tdBusDt.InnerText = Session("evBusnsDt")
            ' The date panel shows the server's current date, while the business date above comes
            ' from the session. The two can differ.
            sbDatePnl.InnerText = Now.Date
            FnRecModifyStatus(False)
            'Read the Screen type from the QryString
            StrScrType = Request.QueryString("SCRTYP")

        Catch Ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Assign the values from Hidden Variable to Session,These values will be unique for every page
    ''' </summary>
    Private Sub ProcAsgnEntValues()
        Try
            'SET MenuID IN  hidden VAriables
            HdnMenuID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            HdnScreenID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)

            'SET Screen path ON TOP-LEFT IN Master Page
            tdMenuPath.InnerText = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            'SET BANK in Label
            tdBankName.InnerText = Session("evBnkName") & "-" & Session("evBrName")
            'Set Company Name In Lebel
            LBLCmpName.Text = Session("evCmpName")
            'SET Product in Label
            tdPrdDesc.InnerText = Session("evPrdDesc")
            'SET User In Lebel
            sbUsrPnl.InnerText = Session("evUsrId") & "[" & Session("evJobRole") & "]"

        Catch Ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' This Routine contains code Defined To Handle Draft Action 
    ''' </summary>
    Private Sub ProcDraftAction()
        Dim objRetVal As Object
        Try
            objRetVal = FnSaveValues()
            ' A return of "-1" means success. Any other value shows a message for the current
            ' toolbar action and leaves the page as it was.
            If objRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            Else
                FnRetriveFromDs()
                ' Each action is put in front of the earlier entries, separated by "#". The result
                ' reads newest first, for example "F#E#".
                HDNDynTlBrChange.Value = ToolTxt.Value + "#" + HDNDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("F", True)
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Thie Routine Contains Code Defined To Handle History Retrival
    ''' </summary>
    Private Sub ProcGetHistoryAction()
        Dim objRetVal As Object
        Try
            objRetVal = FnGetHistoryValues()
            If objRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            Else
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value + "#" + HDNDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(False, True)
                FnEnableBtnCtls(True)
                SetFocus("txtGetIt")
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Thie Routine Contains Code Defined To Handle Get Draft
    ''' </summary>
    Private Sub ProcGetDraftAction()
        Dim objRetVal As Object
        Try

            objRetVal = FnGetDraftValues()
            If objRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            Else
                FnRetriveFromDs()
                'Assign New Edit Values
                HDNDynTlBrChange.Value = ToolTxt.Value + "#" + HDNDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)

            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Thie Routine Contains Code Defined To Handle Get UNAUTHORISED Retrival
    ''' </summary>
    Private Sub ProcGetUnauthorised()
        Dim objRetVal As Object
        Try
            objRetVal = FnGetUnauthorised()
            If objRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            Else
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value + "#" + HDNDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(False, False)
                ' Key and sub-key controls stay disabled while an unauthorised record is shown.
                FnEnableKeyCtls(False)
                FnEnableSubKeyCtls(False)
                FnEnableBtnCtls(True)
                SetFocus("txtGetIt")
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Thie Routine Contains Code Defined To Handle Approval Action
    ''' </summary>
    Private Sub ProcApprovalAction()
        Dim objRetVal As Object
        Try
            objRetVal = FnSaveValues()
            If objRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            Else
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value + "#" + HDNDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("AP", True)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Thie Routine Contains Code Defined To Handle REJECT Action
    ''' </summary>
    Private Sub ProcRejectAction()
        Dim objRetVal As Object
        Try
            objRetVal = FnSaveValues()
            If objRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            Else
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value + "#" + HDNDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("R", True)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Thie Routine Contains Code Defined To Handle CONFIRM Action
    ''' </summary>
    Private Sub ProcConfirmAction()
        Dim objRetVal As Object
        Try
            objRetVal = FnSaveValues()
            If objRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            Else
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value + "#" + HDNDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("CN", True)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' Thie Routine Contains Code Defined To Handle Execute
    ''' </summary>
    Private Sub ProcExecuteAction()
        Dim objRetVal As Object

        Try


            objRetVal = FnExecuteValues()
            If objRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            Else
                ' Execute does not reload from the dataset or change the toolbar history; it only
                ' reports success.
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("E", True)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Thie Routine Contains Code Defined To Handle Print
    ''' </summary>
    Private Sub ProcPrintAction()
        Dim objRetVal As Object
        Dim DrCtrlDef As DataRow
        Try
            'Retrives the Values from Controls and Updates Dataset            
            objRetVal = FnPrintValues()
            If objRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            Else
                'Print the Contents of the Dataset
                DrCtrlDef = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                ProcGenerateRpt(DrCtrlDef("URL"))
                DrCtrlDef = Nothing
                FnFocusToFirstCtl()
            End If
        Catch ex As Exception
            Throw
        End Try


    End Sub

    ''' <summary>
    ''' Thie Routine Contains Code Defined To Handle DELETE Action
    ''' </summary>
    Private Sub ProcDeleteAction()
        Dim objRetVal As Object
        Try
            objRetVal = FnDeleteValues()
            If objRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            Else
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value + "#" + HDNDynTlBrChange.Value
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("D", True)
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    '''This Routine Contains code Defined To Handle Cancel Action
    '''</summary>
    Private Sub ProcCancelAction()
        Try

            'Clear Controls of Parent Form 
            'As Well Remove Key Controls From Hidden
            If Not IsChildPage Then
                FnClearParentFrmCtls()
                FnClearParentFrmKeyCtls()
            End If

            sbRecStatus.InnerText = ""
            sbRecModifiedStatus.InnerText = ""
            sbModifiedBy.InnerText = ""
            sbModifiedDate.InnerText = ""
            ''Enabled Changes Retain Clear Is Called
            FnChangeColValues("evRecStatus", "", False)
            FnChangeColValues("evRecModifiedStatus", "", False)
            FnChangeColValues("evModifiedBy", "", False)
            FnChangeColValues("evModifiedDate", "", False)

            Xml2.Visible = False
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            ViewState("FocusToCtrl") = Nothing


            ' The session key is the screen id (hidden field 2) followed by "PrntTlBarAXN".
            ' Clearing it therefore affects only this screen's stored toolbar action.
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "PrntTlBarAXN") = Nothing

            'Clear Task relate datas
            ViewState("OMTaskGroup") = Nothing
            FnChangeColValues("evTaskName", "", False)
            FnClearCtls()
            FnClearDataset()
            FnClearKeyCtls()
            'Disable All Fields Expcet Key At View Time
            FnShowNonKeyFlds(False, True)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    '''This Routine Contains code Defined To Handle Clear 
    '''</summary>
    Private Sub ProcClearAction()
        Try
            ''''''''''''''''CLEAR KEY FIELDS ONLY''' 
            If ViewState("ClrKeyFlds") = True Then
                FnClearKeyCtls()
                If Not IsChildPage Then FnClearParentFrmKeyCtls()
                ' A startup script key is emitted only once per response. The focus helpers are
                ' called only when nothing is registered under "focus" yet, so an earlier SetFocus
                ' is kept.
                If Not IsStartupScriptRegistered("focus") Then FnFocusToFirstKCtl()
            End If

            ''''''''''''''''CLEAR ALL CONTROLS''''
            If ViewState("ClrNonKeyFlds") = True Then
                FnClearCtls()
                If Not IsChildPage Then FnClearParentFrmCtls()
                If Not IsStartupScriptRegistered("focus") Then FnFocusToFirstCtl()
            End If
            ' The dataset is cleared on every clear, whatever the flags say.
            FnClearDataset()
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' This Routine Contains code Defined To Handle Edit Action
    ''' Rtv Criteria - rtv all fields 
    ''' Enable - Make All Non Key Fields Updatable
    ''' Click - Retain Button Click 
    ''' </summary>
    Private Sub ProcEditAction()
        Dim objRetVal As Object

        Try

            'Retrive the Value from Dataset
            objRetVal = FnRetValues()
            ''Failure
            If (objRetVal <> "-1") Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            ''Success
            FnRetriveFromDs()
            'Assign New Edit Values
            If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                ' "D|Y:" is added only when the record's modified status is Y.
                HDNDynTlBrChange.Value = ToolTxt.Value + "#D|Y:" + HDNDynTlBrChange.Value
            Else
                HDNDynTlBrChange.Value = ToolTxt.Value + "#" + HDNDynTlBrChange.Value
            End If

            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            'Disable Fields Based on Action
            FnShowNonKeyFlds(True, True)
            'Enable The Specifies Button Only
            FnEnableBtnCtls(True)
            ' When HDNDisableAll is Y, this overrides the editable state set just above and makes
            ' the record read-only.
            If HDNDisableAll.Value = "Y" Then
                FnEnableCtls(False)
                FnEnableSubCtls(False)
            End If


        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Thie Routine Contains Code Defined To Handle Add Action
    ''' </summary>
    Private Sub ProcAddAction()
        Dim objRetVal As Object
        Try

            'Retrives the Values from Controls and Updates Dataset
            objRetVal = FnRetValues()
            ''If not Success
            If objRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If

            ''Clear all the Other Tasks Controls 
            If Not IsChildPage Then FnClearParentFrmCtls()
            ' Controls are emptied before FnRetriveFromDs, so fields it does not fill stay blank
            ' for the new record.
            FnClearCtls()
            FnRetriveFromDs()

            'Assign New Topline Action Value
            HDNDynTlBrChange.Value = ToolTxt.Value + "#" + HDNDynTlBrChange.Value

            ' The key stays in place while only the non-key fields are cleared on the next clear.
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = True
            'DisableFields Based on Current Mode
            FnShowNonKeyFlds(True, True)

            'Enable The Specifies Button Only
            FnEnableBtnCtls(True)
        Catch ex As Exception
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' Thie Routine Contains Code Defined To Handle Main Menu Open Action
    ''' </summary>
    Private Sub ProcMainPgOpenAction()
        Dim strFrmMenuId As String
        Dim objRetVal As Object
        Dim strFrmScrId As String
        Dim strFrmMenuBarPath As String
        Dim strFrmAcr As String

        Try

            'I will SPlit the Value from Frame Page and
            'Send It To Respective Method to Assign Values 
            strFrmMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            strFrmScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            strFrmMenuBarPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            strFrmAcr = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            objRetVal = FnRetValues()
            If objRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                ' DoLdCMenu records whether the child menu should be loaded; it is N on failure
                ' and Y on success.
                ViewState("DoLdCMenu") = "N"
                Exit Sub
            End If
            'Assign Entity Values To Session
            AsgnEntColintoStorage()

            'Assign dataset filleds into Session
            AsgnDsfldsintoSession()

            ViewState("DoLdCMenu") = "Y"
            'Action
            ProcViewPgOpenAction()

        Catch ex As Exception

            Throw
        End Try

    End Sub
    ''' <summary>
    ''' Thie Routine Contains Code Defined To Handle View Page Open Action
    ''' </summary>
    Private Sub ProcViewPgOpenAction()
        Try

            ' Need Not Retrive the Value from Dataset

            ToolTxt.Value = "V"
            FnChangeToPreTBAction()


            ''If Success
            FnRetriveFromDs()
            'Assign New Edit Values
            HDNDynTlBrChange.Value = ToolTxt.Value + "#" + HDNDynTlBrChange.Value

            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False

            'Disable Fields Based on Action
            FnShowNonKeyFlds(True, False)
            'DisableAll Sub Key And KEy Controls
            FnEnableCtls(False)
            FnEnableSubCtls(False)
            'Enable The Specifies Button Only
            FnEnableBtnCtls(True)
            SetFocus("txtGetIt")
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' This Routine Contains code Defined To Handle Change To PreTb Action
    ''' </summary>
    Private Sub FnChangeToPreTBAction()
        Dim StrScript As String
        Dim strScrType As String
        Try
            ' ViewState returns an Object, and the comparison with Nothing is late-bound. An empty
            ' string counts as equal to Nothing, so an empty ScrType falls through to the
            ' child-page test.
            If ViewState("ScrType") <> Nothing Then
                strScrType = ViewState("ScrType")
            ElseIf blnHasChildPage Then
                strScrType = "Y"
            Else
                strScrType = "N"
            End If
            HdnScrType.Value = Trim(strScrType)



            ' The same style letter (Y when there is a child page, N otherwise) is passed to both
            ' toolbar calls and also kept in HdnScrType.
            StrScript = "<SCRIPT language='javascript'>objTB.Build('" + Trim(strScrType) + "');objTB.fnChangeTBBtn('" + Trim(strScrType) + "');</SCRIPT>"

            RegisterStartupScript("ChangeToPreTBAction", StrScript)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Thie Routine Sets focus by control name
    ''' </summary>
    ''' <param name="ctrl">Control Name</param>
    Private Sub SetFocus(ByVal ctrl As String)
        Dim StrScript As String
        Try
            ' The element is focused only if it is not disabled. If no element has this id,
            ' getElementById returns null and the script fails in the browser.
            StrScript = "<SCRIPT language='javascript'>if (document.getElementById('" + ctrl + "').disabled == false){document.getElementById('" + ctrl + "').focus()};</SCRIPT>"

            RegisterStartupScript("focus", StrScript)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' This Procedure Registers Javascript For Task
    ''' </summary>
    '''<param name="strTaskGroup">OM task Javascript function</param>
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Dim StrScr As String
        Try
            ' strTaskGroup is wrapped as-is, so it must be complete script text.
            StrScr = "<SCRIPT language='javascript'>" + strTaskGroup + "</SCRIPT>"
            ' Separate keys let a regular task and a task from PB both be emitted in one response.
            ' Reusing a key would keep only the first script.
            If IsFromPB = False Then
                RegisterStartupScript("OMTask", StrScr)
            Else
                RegisterStartupScript("DefaultOMTask", StrScr)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' This Routine clears OMTask Dataset
    ''' </summary>
    ''' <param name="dsFlds">DataSet </param>
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Dim intCount, intRowCount As Integer
        Dim drOMTask As DataRow
        Try
            intRowCount = dsFlds.Tables("TBLOMTASK").Rows.Count - 1
            For intCount = 0 To intRowCount
                drOMTask = dsFlds.Tables("TBLOMTASK").Rows.Item(intCount)
                ' Each row's fields are blanked and the rows themselves are kept, so the row count
                ' does not change. An empty table leaves nothing to do.
                drOMTask("CTLID") = ""
                'FIELDS USED FROM 3.0 VERSION ONWARDS
                drOMTask("ENABLE") = ""
                drOMTask("VISIBLE") = ""
                drOMTask("READONLY") = ""
                drOMTask("ROWHIDE") = ""
                drOMTask("CLEARCTL") = ""
                drOMTask("FOCUSTOCTRL") = ""
                drOMTask = Nothing
            Next
        Catch ex As Exception
            Throw
        End Try
    End Sub


    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As DataView)

        Dim intCount As Integer

        Dim strNodePath, xFldName, StrPrefix As String
        Dim xNode As XmlNode
        Dim XMLANodelist As XmlNodeList
        Try
            StrPrefix = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            ''Total No OF records in XML FILE
            For intCount = 0 To DView.Count - 1
                xFldName = Mid(DView(intCount)("Name"), (StrPrefix.Length + 2))

                ' This selects the PageCtlName node of the Table row whose PageCtlName equals
                ' xFldName. The caption is a sibling of that node, which is why the code goes
                ' through ParentNode.
                strNodePath = "DETAIL" & "/" & "Table[" & "PageCtlName='" & xFldName & "']" & "/" & "PageCtlName"

                'Select one node from a valid XPath statement.
                xNode = xmlDoc.SelectSingleNode(strNodePath)
                If Not IsNothing(xNode) Then
                    XMLANodelist = xNode.ParentNode.SelectNodes("PageCtlCaption")

                    'UPDATE CAPTION WITH OLD CAPTION
                    If XMLANodelist.Count > 0 Then XMLANodelist.Item(0).InnerText = DView(intCount)("Value")
                End If
            Next
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Thie Routine Contains Code Defined To Handle Sub Task Main Menu Open Action
    ''' </summary>
    Private Sub ProcChildMenu(ByVal StrToolTxt As String)
        Dim objRelation As DataRelation
        Try
            Dim ds As New DataSet
            Dim intCount As Integer
            Dim StrMID, strMenuXml As String
            Dim objXmlDoc As New XmlDocument()

            'Assign MID Into Sesssion
            If Request.QueryString("MID") <> "" Then
                StrMID = Request.QueryString("MID")
            Else
                StrMID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            End If

            'Fire the command object and fill data reader to dataset
            ds = ObjOmMgr.FnGetChildMnuDetl(Session("evUsrId") + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + FnDateTimeStamp(Global_asax.DateFormat), StrToolTxt, Session("evUsrId"), StrMID, Session("evJobRole"))
            'Assign Name To Datset
            ds.DataSetName = "menubars"

            'Check Number OF Tables In Dataset
            If ds.Tables.Count > 0 Then
                'Name The Tables
                ds.Tables(0).TableName = "menus"
                'While Exiting OM Screen Only Menu Table is Passed
                If ds.Tables(0).Columns(0).ColumnName = "Exit" Then
                    Xml2.Visible = False
                    Exit Sub
                End If
            End If

            If ds.Tables.Count > 1 Then
                ' An empty second table also hides the menu, before any relation is set up.
                If ds.Tables(1).Rows.Count = 0 Then
                    Xml2.Visible = False
                    Exit Sub
                End If

                ds.Tables(1).TableName = "items"
                'Check If Dataset has At least two Datatable(Always Two)
                'Define Datarelartion Object With Two Tables menus & Items
                objRelation = New DataRelation("items", ds.Tables(0).Columns(0), ds.Tables(1).Columns(0), True)
                ds.Relations.Add(objRelation)
                ' Nested relations make GetXml write each child row inside its parent's element,
                ' which is what gives the menu its tree shape.
                objRelation.Nested = True
            End If

            'This for Loop is used For 2 Reasions
            'Name More thatn 2 Child Tables
            'Define Three+ Level Menu With RelatioShip
            'Starting Tate is intCount=1 Becuase First Two Tables Are menus & items
            For intCount = 1 To ds.Tables.Count - 1
                objRelation.Nested = False
                ds.Tables(intCount).TableName = "items" + intCount.ToString()
                objRelation.Nested = True
                'Define Relation Only If There Are Any More Tables
                If intCount + 1 <= ds.Tables.Count - 1 Then
                    objRelation = New DataRelation("items" & intCount, ds.Tables(intCount).Columns(1), ds.Tables(intCount + 1).Columns(0), True)
                    ds.Relations.Add(objRelation)
                    objRelation.Nested = True
                End If
            Next
            'Get the Xml tree
            strMenuXml = ds.GetXml
            'In First Table ReName Table Name To Table Instead of Menus Bcoz 2nd table Talbe Relationship
            'In Second Table ReName Table Name To Table Instead of Itemsx
            If ds.Tables.Count > 1 Then
                ' The numbered element names are turned back into <items> so every menu level has
                ' the same tag. For example, <items2>…</items2> becomes <items>…</items>.
                For intCount = 1 To ds.Tables.Count - 1

                    strMenuXml = Replace(strMenuXml, "<items" & intCount & ">", "<items>")
                    strMenuXml = Replace(strMenuXml, "</items" & intCount & ">", "</items>")

                Next


            End If
            ' With no tables at all, the XML control keeps whatever visibility it had before.
            If ds.Tables.Count > 0 Then
                objXmlDoc.LoadXml(strMenuXml)
                Xml2.Document = objXmlDoc
                Xml2.Visible = True
            End If


        Catch ex As Exception
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' This routine called after print button is clicked.
    ''' Routine Loads the Report Form And refresh data from controls to dataset 
    ''' </summary>
    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Dim StrScript As String
        Try
            ' The path goes inside a single-quoted JavaScript string, so backslashes are doubled.
            ' For example, Rpt\A.aspx is written as Rpt\\A.aspx and the browser reads Rpt\A.aspx.
            StrReportPath = StrReportPath.Replace("\", "\\")
            StrScript = "<script language='javascript'>window.open('" & StrReportPath & "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')</script>"
            RegisterStartupScript("OpenReport", StrScript)

        Catch ex As Exception
            Throw
        End Try

    End Sub
End Class
