Imports System
Imports System.Web
Imports DAL_CustInfo
Imports OM_CustInfo
Imports TTTEXTSEARCH
Imports WELNONOFRW
Imports Microsoft.VisualBasic
Imports System.Web.UI.Page
Imports System.Web.UI.WebControls
Imports System.Web.UI.HTMLControls
Imports WELNONO.WELNONOFRW
Imports TTCONTROLS
Imports System.Data.SqlClient
Imports System.Web.Mail
Imports System.Xml

Partial Public Class UL_Claim_Replinish
    Inherits System.Web.UI.Page

    Private Sub ProcDeleteAction()
        'Calls FnDeleteValues of the BC
        'REM ::FOR SUB SCREEN/ DISPINFO SCREEN THIS PORTION MUST BE IN CatchException-END DOING ef-set-attr-rectype.sct ::REM '
        Try

            Dim objRetVal As Object
            objRetVal = FnDeleteValues()
            ' FnDeleteValues returns "-1" on success; any other value shows the message page for
            ' the current toolbar action and leaves the screen state as it is.
            If objRetVal <> "-1" Then
                FnShowMsgPage(Me.ToolTxt.Value.Trim(), False)
                Exit Sub
            Else
                'CAll Retrive function to display record 
                '''' if values are not required to be retrived, Comment the line
                FnRetriveFromDs()

                'REM ::FOR SUB SCREEN/ DISPINFO SCREEN WHICH HAS PREVIOUS/NEXT FACILITY ::REM '
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ' "-1" in the error field marks the delete as successful for the client page.
                HdnErrMsgTxt.Value = "-1"
                'ACTION MENTIONED NEED NOT BE CANCEL IF THE USER IS NOT ALLOWED TO DO FURTHER ACTION OTHER THAN BROWSE ON SCREEN '
                FnShowMsgPage("D", True)
                Exit Sub
            End If
        Catch ex As Exception
            ' The exception is rethrown unchanged, so the caller handles it; the empty Finally
            ' adds nothing.
            Throw
        Finally
        End Try

    End Sub

    Private Sub ProcCancelAction()
        Try
            'Reset all the required values 
            If Not IsChildPage Then
                FnClearParentFrmCtls()
                FnClearParentFrmKeyCtls()
            End If
            sbRecStatus.InnerText = ""
            sbRecModifiedStatus.InnerText = ""
            sbModifiedBy.InnerText = ""
            sbModifiedDate.InnerText = ""
            FnChangeColValues("evRecStatus", "", False)
            FnChangeColValues("evRecModifiedStatus", "", False)
            FnChangeColValues("evModifiedBy", "", False)
            FnChangeColValues("evModifiedDate", "", False)
            Xml2.Visible = False

            ' Cancel sets both flags so the next clear action empties both key and non-key fields.
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            ViewState("FocusToCtrl") = Nothing


            'Empty Parent Menu Action Session
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "PrntTlBarAXN") = Nothing

            ' The task group is reset to the default, and when one exists it is registered under
            ' the "DefaultOMTask" key, not "OMTask".
            ViewState("OMTaskGroup") = ViewState("DefaultOMTask")
            If ViewState("OMTaskGroup") <> Nothing Then
                ProcRegStartOMTask(ViewState("OMTaskGroup"), True)
            End If
            FnChangeColValues("evTaskName", "", False)

            ' Controls, dataset and key controls are cleared after the task reset, and the non-key
            ' fields are then hidden.
            FnClearCtls()
            FnClearDataset()
            FnClearKeyCtls()
            FnShowNonKeyFlds(False, True)
        Catch ex As Exception
            Throw
        Finally
        End Try
    End Sub

    Private Sub ProcClearAction()
        Try


            'Clear the contents of the controls here - if not done by individual controls
            If ViewState("ClrKeyFlds") = True Then
                FnClearKeyCtls()
                If Not IsChildPage Then FnClearParentFrmKeyCtls()
                ' Only the first script registered under the "focus" key is sent, so when both
                ' flags are set the first key control gets focus rather than the first non-key
                ' control.
                If Not IsStartupScriptRegistered("focus") Then FnFocusToFirstKCtl()
            End If
            If ViewState("ClrNonKeyFlds") = True Then
                FnClearCtls()
                If Not IsChildPage Then FnClearParentFrmCtls()
                If Not IsStartupScriptRegistered("focus") Then FnFocusToFirstCtl()
            End If
            FnClearDataset()
        Catch ex As Exception
            Throw
        Finally
        End Try
    End Sub

    Private Sub ProcEditAction()
        'Set the Edit enable. That is, Code merge, Entry remarks, can be 
        'entered. All other fields should stay disabled. Plus update
        'the dataset with oprnAX as "U". 
        Try
            'Call function to get Values.
            'Set All Controls with the Values.
            'Set all other controls as per need.

            Dim objRetVal As Object


            objRetVal = FnRetValues()
            If objRetVal <> "-1" Then
                FnShowMsgPage(Me.ToolTxt.Value.Trim(), False)
                Exit Sub
            Else
                'REM ::FOR SUB SCREEN/ DISPINFO SCREEN WHICH HAS PREVIOUS/NEXT FACILITY ::REM '

                FnRetriveFromDs()    'Function to display all the data values and change the flow to required values -which depends on the screen type 
                ProcShowRecGrid()

                If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                    ' A record whose evRecModifiedStatus is "Y" gets the "D|Y:" marker ahead of
                    ' the old toolbar state, so the toolbar changes differently from an unmodified
                    ' record.
                    HdnDynTlBrChange.Value = ToolTxt.Value + "#D|Y:" + HdnDynTlBrChange.Value
                Else
                    'ACTION MENTIONED NEED NOT BE CANCEL IF THE USER IS NOT ALLOWED TO DO FURTHER ACTION OTHER THAN BROWSE ON SCREEN '
                    HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                End If

                ' Edit keeps both key and non-key values on a later clear.
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                'Call function to show non key fields
                ' If the values are not required to be retrived, Comment the line
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
            End If

        Catch ex As Exception
            Throw
        Finally
        End Try

    End Sub

    Private Sub ProcAddAction()
        'Call StartBizCntrl and try adding the values. If not success display 
        'the error message from BizCntrl. If success set the Edit disable 
        'and Delete enable, save enable, update the dataset with oprnAX as "A" 
        Try
            'Call function to get Values.
            'Set All Controls with the Values.
            'Set all other controls as per need.

            Dim objRetVal As Object


            objRetVal = FnRetValues()
            If objRetVal <> "-1" Then
                FnShowMsgPage(Me.ToolTxt.Value.Trim(), False)
                Exit Sub
            Else
                'REM ::FOR SUB SCREEN/ DISPINFO SCREEN WHICH HAS PREVIOUS/NEXT FACILITY ::REM '
                '''' if values are not required to be retrived, Comment the line
                If Not IsChildPage Then FnClearParentFrmCtls()
                FnClearCtls()
                FnRetriveFromDs()    'Function to display all the data values and change the flow to required values -which depends on the screen type 

                'ACTION MENTIONED NEED NOT BE CANCEL IF THE USER IS NOT ALLOWED TO DO FURTHER ACTION OTHER THAN BROWSE ON SCREEN '
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value ' DETERMINES THE ACTION OF CHANGE OF TOOLBAR BTN.
                ' After add the key fields are kept but a later clear empties the non-key fields
                ' for the next entry.
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = True

                '''' if values are not required to be retrived, Comment the line
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)

            End If
        Catch ex As Exception
            Throw
        Finally
        End Try
    End Sub

    Private Sub ProcMainPgOpenAction()
        Try
            'Call the Function to retrieve the Values

            Dim objRetVal As Object
            Dim ModuleId As String
            Dim PageScrName As String
            Dim PageMenuPth As String
            Dim PageAccRights As String


            ' Positions 1 to 4 of the hidden query value hold the module id, screen name, menu
            ' path and access name, in that order, and are passed on as MID, SCR, MPT and ACR.
            ModuleId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            PageScrName = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            PageMenuPth = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            PageAccRights = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            objRetVal = FnRetValues()
            If objRetVal <> "-1" Then
                FnShowMsgPage(Me.ToolTxt.Value.Trim(), False)
                ' DoLdCMenu is "N" on failure and "Y" only after values were stored and the
                ' redirect was issued.
                ViewState("DoLdCMenu") = "N"
                Exit Sub
            Else
                AsgnEntColintoStorage()
                AsgnDsfldsintoSession()
                ViewState("DoLdCMenu") = "Y"
                If IsChildPage Then
                    ' Passing False to Redirect does not end the request, so the rest of the page
                    ' life cycle still runs; the Exit Sub below keeps this method from doing more
                    ' work.
                    Response.Redirect(StrOpenPageName & "?ACR=" & PageAccRights & "&MID=" & ModuleId & "&SCR=" & PageScrName & "&MPT=" & PageMenuPth & "&CHILD=YES", False)
                Else
                    Response.Redirect(StrOpenPageName & "?ACR=" & PageAccRights & "&MID=" & ModuleId & "&SCR=" & PageScrName & "&MPT=" & PageMenuPth, False)
                End If

                Exit Sub
            End If
        Catch ex As Exception
            Throw
        Finally
        End Try
    End Sub

    Private Sub ProcViewPgOpenAction()
        Try
            'Call the Function to retrieve the Values
            'Set the output value 
            'Assign all controls here

            '*****Screen Criteria*****
            '*See Link; ToolText
            '*Code header; Condition to show fields

            ToolTxt.Value = "V" 'Textbox Codehead
            ' ToolTxt is set to "V" first so the toolbar history built below records a view
            ' action.
            FnChangeToPreTBAction()

            FnRetriveFromDs()     'Function to display all the data values and change the flow to required values -which depends on the screen type 
            ProcShowRecGrid()

            'REM ::FOR SUB SCREEN/ DISPINFO SCREEN WHICH HAS PREVIOUS/NEXT FACILITY ::REM '
            HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value ' DETERMINES THE ACTION OF CHANGE OF TOOLBAR BTN.
            'Call function to show non key fields
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            '''' if values are not required to be retrived, Comment the line
            FnShowNonKeyFlds(True, False)

            ' In view mode the page and sub controls are disabled while the buttons stay enabled.
            FnEnableCtls(False)
            FnEnableSubCtls(False)
            FnEnableBtnCtls(True)

            ' This takes the "focus" key, so a later clear in the same request will not move focus
            ' elsewhere.
            SetFocus("txtGetIt")
        Catch ex As Exception
            Throw
        Finally
        End Try
    End Sub

    Private Sub FnChangeToPreTBAction()
        Dim ScrScript As String
        Dim ScrType As String 'Determines Show previous/Next link 
        Try
            'CONSTRUCT SCRIPT VARIABLE TO DETERMINE WHETHER TO SHOW/DENY PREVIOUS AND NEXT IN SUBSCREEN/DISPLAY SCREEN
            If ViewState("ScrType") <> Nothing Then
                ScrType = ViewState("ScrType")
            Else
                If blnHasChildPage Then
                    ScrType = "Y"
                Else
                    ScrType = "N"
                End If
            End If
            HdnScrType.Value = Trim(ScrType)
            ' The same Y/N value rebuilds the toolbar and switches its buttons, which decides
            ' whether previous and next are shown.
            ScrScript = "<SCRIPT language='javascript'>objTB.Build('" & Trim(ScrType) & "');objTB.fnChangeTBBtn('" & Trim(ScrType) & "');</SCRIPT>"
            RegisterStartupScript("ChangeToPreTBAction", ScrScript)
        Catch ex As Exception
            Throw
        Finally
        End Try

    End Sub

    Private Sub SetFocus(ByVal ctrl As String)
        Try
            'Create a javascript containing focus Statement for a control

            Dim strScript As String = "<SCRIPT language='javascript'>" + "if (document.getElementById('" + ctrl + "').disabled == false){document.getElementById('" + ctrl + "').focus()};" + "</SCRIPT>"

            ' The script focuses the control only if it is enabled when the page loads, which
            ' avoids a script error on a disabled control.
            RegisterStartupScript("focus", strScript)
        Catch ex As Exception
            Throw
        Finally
        End Try
    End Sub

    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Try
            ' strTaskGroup is written as a raw script body, so it must already be valid
            ' JavaScript.
            Dim strScript As String = "<SCRIPT language='javascript'>" + strTaskGroup + "</SCRIPT>"
            If IsFromPB = False Then
                ' The two keys let a default task and a current task script both be emitted in one
                ' response.
                RegisterStartupScript("OMTask", strScript)
            Else
                RegisterStartupScript("DefaultOMTask", strScript)
            End If

        Catch ex As Exception
            Throw
        Finally
        End Try
    End Sub


    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        'OM Task Processing Start'
        Try
            Dim Row As DataRow
            ' Rows are kept and only their control settings are blanked.
            For i As Integer = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                Row = dsFlds.Tables("TBLOMTASK").Rows(i)
                Row("CTLID") = ""
                Row("ENABLE") = ""
                Row("VISIBLE") = ""
                Row("READONLY") = ""
                Row("ROWHIDE") = ""
                Row("CLEARCTL") = ""
                Row("FOCUSTOCTRL") = ""
            Next
            'OM Task Processing End'
        Catch ex As Exception
            Throw
        Finally
        End Try
    End Sub

    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As DataView)
        'The Dataview consists of the Columns of the Table Whose control names are part of the controls
        'in the Parent aspx page.
        'Check whether the existing subscreene aspx has control name, if so use that and call the Function
        'FnReadCtlCaption located in XMLread.vb file
        'If the Parent page has some other control names, then modify the given below routine.
        Dim strPrefix As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
        Dim XMLNode As XmlNode
        Dim strXPath As String
        Dim Result As XmlNodeList


        Try
            'Loop thru the DataView of the Child Page and Assign the value in to Corresponding Control in Page.
            For i As Integer = 0 To DView.Count - 1
                strXPath = "DETAIL/Table[PageCtlName='" & Mid(DView.Item(i).Item("Name"), strPrefix.Length + 2) & "']/PageCtlName"
                XMLNode = xmlDoc.SelectSingleNode(strXPath)
                If Not IsNothing(XMLNode) Then
                    Result = XMLNode.ParentNode.SelectNodes("PageCtlCaption")
                    ' Only the first PageCtlCaption under the matched Table receives the value,
                    ' and rows with no matching node are left unchanged.
                    If Result.Count > 0 Then
                        Result.Item(0).InnerText = DView.Item(i).Item("Value")
                    End If
                End If
            Next

        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Try
            ' Backslashes are doubled so the path survives inside a JavaScript single-quoted
            ' string, for example C:\Rpt\a.pdf becomes C:\\Rpt\\a.pdf.
            StrReportPath = StrReportPath.Replace("\", "\\")
            Dim StrScript As String = "<script language='javascript'>window.open('" + StrReportPath + _
                "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')</script>"
            RegisterStartupScript("OpenReport", StrScript)

        Catch ex As Exception
            Throw
        Finally
        End Try
    End Sub

    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)
        Dim StrMenuId As String

        Try
            'Get the menu id and assign to local variable
            StrMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
        Catch ex As Exception
            Throw
        Finally
        End Try
    End Sub
End Class
