' Runs the toolbar actions of a record page (view, add, edit, delete, cancel, clear) and holds
' helpers that emit client script and write captions into an XML document. The add, edit, delete
' and main-page actions first call a retrieve or delete function that returns "-1" on success; any
' other value sends the user to the message page with the current toolbar code from ToolTxt. On
' success the record is reloaded from the dataset and the toolbar code is put in front of
' HdnDynTlBrChange. The edit, add, view and cancel actions also set the ViewState flags ClrKeyFlds
' and ClrNonKeyFlds, which tell a later ProcClearAction which fields to wipe. Startup scripts are
' registered under fixed keys, so in one request only the first script for each key is kept.
Imports System.Data
Imports System.Xml
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports TTDataAccess
Imports TTDateWeb
Imports System.Web
Imports TTTextFile
Imports System.Web.Configuration



Partial Public Class UL_Claim_Reject
    Inherits System.Web.UI.Page

#Region "Designer Controls"
#End Region


#Region "Global Declarations"
#End Region

#Region "Button Actions Procedures"

    ''' <summary>
    ''' Deletes the current record. On success it reloads from the dataset, stores "-1" in
    ''' HdnErrMsgTxt and shows the "D" status message; otherwise it shows the failure message for
    ''' the current toolbar code.
    ''' </summary>
    Private Sub ProcDeleteAction()
        Try
            Dim rtnVal As Object
            rtnVal = FnDeleteValues()

            If rtnVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                'Code to clear the fields and generate Del status message 
                FnRetriveFromDs()
                ' The toolbar code and "#" go in front so the earlier value is kept after them;
                ' for example code "D" with "X" already stored gives "D#X".
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value ' It is used to send msg to Info from childpages 
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("D", True)
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Resets the page to an empty state, including the parent frame's controls when this is not a
    ''' child page, and sets both clear flags.
    ''' </summary>
    Private Sub ProcCancelAction()
        Try
            If Not IsChildPage Then
                FnClearParentFrmCtls()
                FnClearParentFrmKeyCtls()
            End If
            'Clearing General Information
            sbRecStatus.InnerText = ""
            sbRecModifiedStatus.InnerText = ""
            sbModifiedBy.InnerText = ""
            sbModifiedDate.InnerText = ""
            ' The four status values are blanked both in the visible status bar above and through
            ' FnChangeColValues.
            FnChangeColValues("evRecStatus", "", False)
            FnChangeColValues("evRecModifiedStatus", "", False)
            FnChangeColValues("evModifiedBy", "", False)
            FnChangeColValues("evModifiedDate", "", False)
            Xml2.Visible = False
            ' With both flags True, the next ProcClearAction wipes both key and non-key controls.
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            ViewState("FocusToCtrl") = Nothing
            ' The session key uses the second segment of HdnPageQryStrVal, the same value passed
            ' as SCR in redirects, so each screen has its own entry.
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "PrntTlBarAXN") = Nothing
            ' Re-register the default startup task if there is one
            ViewState("OMTaskGroup") = ViewState("DefaultOMTask")
            If ViewState("OMTaskGroup") <> Nothing Then
                ProcRegStartOMTask(ViewState("OMTaskGroup"), True) 'case of setting the default startup task
            End If
            FnChangeColValues("evTaskName", "", False)

            FnClearCtls()
            FnClearDataset()
            FnClearKeyCtls()
            FnShowNonKeyFlds(False, True)
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Clears fields according to the flags set by other actions. Edit and view set both flags
    ''' False, so only the dataset is cleared. Add keeps key fields and clears the non-key ones.
    ''' </summary>
    Private Sub ProcClearAction()
        Try
            If ViewState("ClrKeyFlds") = True Then
                FnClearKeyCtls()
                If Not IsChildPage Then
                    FnClearParentFrmKeyCtls()
                End If
                ' Focus moves only if no "focus" script from SetFocus is already registered in
                ' this request, so an explicit focus target wins.
                If Not IsStartupScriptRegistered("focus") Then
                    FnFocusToFirstKCtl()
                End If

            End If
            If ViewState("ClrNonKeyFlds") = True Then
                FnClearCtls()
                If Not IsChildPage Then
                    FnClearParentFrmCtls()
                End If
                If Not IsStartupScriptRegistered("focus") Then
                    FnFocusToFirstCtl()
                End If
            End If
            ' The dataset is cleared whatever the flags say.
            FnClearDataset()
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Loads the record for editing, shows the record grid, keeps all fields on a later clear and
    ''' enables the buttons.
    ''' </summary>
    Private Sub ProcEditAction()
        Dim rtnVal As Object
        Try
            rtnVal = FnRetValues()
            If rtnVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                ProcShowRecGrid()
                ' When evRecModifiedStatus is "Y", "D|Y:" goes after the "#"; for example code "E"
                ' with "X" stored gives "E#D|Y:X".
                If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                    HdnDynTlBrChange.Value = ToolTxt.Value + "#D|Y:" + HdnDynTlBrChange.Value ' It is used to send msg to Info from childpages 
                Else
                    HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value  ' It is used to send msg to Info from childpages 
                End If
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)

            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Prepares the page for a new record after retrieval succeeds; non-key controls are cleared
    ''' before the reload, and a later clear keeps the keys.
    ''' </summary>
    Private Sub ProcAddAction()
        Dim rtnVal As Object
        Try
            rtnVal = FnRetValues()
            If rtnVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                If Not IsChildPage Then
                    FnClearParentFrmCtls()
                End If
                FnClearCtls()
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value  ' It is used to send msg to Info from childpages 
                ' Key fields stay and non-key fields are wiped by a later ProcClearAction.
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = True
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)

            End If
        Catch
            Throw
        End Try
    End Sub

#End Region


#Region "Action Procedures"

    ''' <summary>
    ''' Opens the main page. It reads segments one to four of HdnPageQryStrVal as menu id, screen
    ''' id, MPT and ACR. On failure it sets DoLdCMenu to "N" and stops; on success it stores entity
    ''' and dataset values, then redirects.
    ''' </summary>
    Private Sub ProcMainPgOpenAction()
        Dim StrScrId, StrMPT As String
        Dim StrMnuId, StrAcr As String
        Dim rtnVal As Object
        Try

            StrMnuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            StrMPT = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            StrAcr = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            rtnVal = FnRetValues()
            If rtnVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                ' set this key to avoid re-add child menu action
                ViewState("DoLdCMenu") = "N"
                Exit Sub
            End If
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
            ' set this key to add child menu action
            ViewState("DoLdCMenu") = "Y"

            If IsChildPage Then
                ' Passing False to Redirect lets the current request finish instead of ending it
                ' at once; child pages also get "&CHILD=YES", e.g. "...&SCR=s&MPT=t&CHILD=YES".
                Response.Redirect(StrOpenPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMPT & "&CHILD=YES", False)
            Else
                Response.Redirect(StrOpenPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMPT, False)
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Forces view mode "V", rebuilds the toolbar, loads the record and grid, then disables the
    ''' editable and subgrid controls while keeping the buttons active, and focuses txtGetIt.
    ''' </summary>
    Private Sub ProcViewPgOpenAction()  ' TBC Immediate Action Function
        Try
            ToolTxt.Value = "V"
            FnChangeToPreTBAction()
            FnRetriveFromDs()
            ProcShowRecGrid()
            HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value ' It is used to send msg to Info from childpages 
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, False)
            FnEnableCtls(False)
            FnEnableSubCtls(False) ' For subgrid edit management

            FnEnableBtnCtls(True)
            SetFocus("txtGetIt")
        Catch
            Throw
        End Try
    End Sub

    ' To change pre TBR of tool bar
    Private Sub FnChangeToPreTBAction()
        Dim preScrType As String
        Dim strJavascr As String
        Try
            ' Toolbar type: ScrType from ViewState if set, otherwise "Y" when the page has a child
            ' page and "N" when it does not.
            If ViewState("ScrType") <> Nothing Then
                preScrType = ViewState("ScrType")
            Else
                If blnHasChildPage = True Then
                    preScrType = "Y"
                Else
                    preScrType = "N"
                End If
            End If
            HdnScrType.Value = Trim(preScrType)
            ' For example, preScrType "Y" yields objTB.Build('Y');objTB.fnChangeTBBtn('Y'); in the
            ' page.
            strJavascr = "<SCRIPT language='javascript'>objTB.Build('" + Trim(preScrType) + "');objTB.fnChangeTBBtn('" + Trim(preScrType) + "');" + "</SCRIPT>"
            RegisterStartupScript("ChangeToPreTBAction", strJavascr)
        Catch
            Throw
        End Try
    End Sub

    Private Sub SetFocus(ByVal ctrl As String)
        Dim strFocus As String
        Try
            ' The control id goes straight into the script, and the control is focused only when
            ' it is not disabled. The "focus" key is the one ProcClearAction checks.
            strFocus = "<SCRIPT language='javascript'>if (document.getElementById('" + ctrl + "').disabled == false){document.getElementById('" + ctrl + "').focus()};" + "</SCRIPT>"
            RegisterStartupScript("focus", strFocus)
        Catch
            Throw
        End Try
    End Sub

#End Region

#Region "OM Task Related Procedures"
    ''' <summary>
    ''' strTaskGroup is wrapped in script tags as it is, so it must be valid JavaScript. IsFromPB
    ''' True uses the "DefaultOMTask" key; otherwise the key is "OMTask".
    ''' </summary>
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Dim strScript As String
        Try
            strScript = "<SCRIPT language='javascript'>" + strTaskGroup + "</SCRIPT>"
            If IsFromPB = False Then
                RegisterStartupScript("OMTask", strScript)
            Else
                RegisterStartupScript("DefaultOMTask", strScript)
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Blanks the seven control-setting columns of every TBLOMTASK row but keeps the rows; the
    ''' table must exist in dsFlds.
    ''' </summary>
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Dim intCounter As Int32
        Dim rowFlds As DataRow
        Try
            For intCounter = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                rowFlds = dsFlds.Tables("TBLOMTASK").Rows(intCounter)
                rowFlds("CTLID") = ""
                rowFlds("ENABLE") = ""
                rowFlds("VISIBLE") = ""
                rowFlds("READONLY") = ""
                rowFlds("ROWHIDE") = ""
                rowFlds("CLEARCTL") = ""
                rowFlds("FOCUSTOCTRL") = ""
                rowFlds = Nothing
            Next
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "UC - related Procedures"

    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As DataView)
        Dim StrPrefix, StrCaptnNode As String
        Dim i As Int32
        Dim SecondNode As XmlNodeList
        Dim FirstNode As XmlNode
        Try
            ' to assign caption of control into xml or TB
            StrPrefix = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            For i = 0 To DView.Count - 1
                ' Mid is 1-based, so the menu-id prefix and one more character are skipped; for
                ' example prefix "M1" and Name "M1_txtA" start at position 4 and give "txtA".
                StrCaptnNode = "DETAIL/Table[PageCtlName='" + Mid(DView(i).Item("Name"), StrPrefix.Length + 2) + "']/PageCtlName"
                FirstNode = xmlDoc.SelectSingleNode(StrCaptnNode)
                ' Rows with no matching DETAIL/Table node are skipped, and a node with no
                ' PageCtlCaption child is left unchanged; only the first caption is written.
                If Not IsNothing(FirstNode) Then
                    SecondNode = FirstNode.ParentNode.SelectNodes("PageCtlCaption")
                    If SecondNode.Count > 0 Then
                        SecondNode.Item(0).InnerText = DView(i).Item("Value")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Sub


    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Dim strShow As String
        Try
            ' Backslashes are doubled so they survive inside the JavaScript string literal; for
            ' example "C:\r.pdf" becomes "C:\\r.pdf".
            StrReportPath = StrReportPath.Replace("\", "\\")
            strShow = "<script language='javascript'>window.open('" + StrReportPath + "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')</script>"
            RegisterStartupScript("OpenReport", strShow)

        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)
        Try
            Dim StrMenuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
        Catch
            Throw
        End Try


    End Sub

#End Region

   
End Class
