' Runs the page's toolbar actions and builds its captions, child menu and client-side scripts.
' Each Proc*Action calls one value function and compares the result with "-1". Any other result
' sends ToolTxt to FnShowMsgPage. A "-1" result refreshes controls from the dataset, puts the
' action code in front of HdnDynTlBrChange and sets the ViewState flags ClrKeyFlds and
' ClrNonKeyFlds, which ProcClearAction later reads to decide what to wipe. Focus, toolbar,
' report-popup and task scripts are queued through RegisterStartupScript under fixed keys, and
' ProcClearAction checks the "focus" key before moving focus itself.
Imports System.Data.SqlClient
Imports System.Xml
Imports System.Xml.XPath
Imports System.Web.HttpClientCertificate
Imports System.Web.HttpApplication
Imports System.Web.HttpException
Imports System.Web.UI.Page
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.HttpResponse
Imports TTDateWeb
Imports System.Xml.Xsl
Imports System.Xml.Serialization
Imports System.Web.SessionState
Imports System.Security.Cryptography
Imports WELNONOFRW.FRW

'************************************************************************************************
'Page                 :       BRSBRIDFetchCCC
'Purpose              :       
'Created              :       
'************************************************************************************************
'Modified Date                  Reason 
'14/12/2004                     Append strSCRTYP in Response.Redirect in ProcMainPgOpenAction() 'CCC0001
'25/10/2005                     Standard Paging Col display
'26/05/2009                     Default Values Display option
'*************************************************************************************************
Partial Public Class UL_BRSBRIDFETCH_CCC
    Inherits System.Web.UI.Page

    'SCREEN XL VARIABLES
#Region " Variable Declaration "

    ''' <summary>
    ''' Language code passed to FNReadResource when ProcAsgnValToCaptn looks up the three label
    ''' captions.
    ''' </summary>
    Dim strlang As String
    ''' <summary>
    ''' Field definition dataset; ProcPrintAction reads the report URL from the first row of its
    ''' TBLCONTROLDEF table.
    ''' </summary>
    Dim dsFlds As DataSet
    ''' <summary>
    ''' Sent as the SCRTYP query-string value when ProcMainPgOpenAction redirects.
    ''' </summary>
    Dim StrScrType As String
    ''' <summary>
    ''' When False, parent-form controls are cleared along with this page's controls; when True, the
    ''' redirect in ProcMainPgOpenAction also carries CHILD=YES.
    ''' </summary>
    Dim IsChildPage As Boolean

#End Region

    ''' <summary>
    ''' Shows the child menu XML built by ProcChildMenu; hidden on cancel and when the menu call
    ''' returns nothing to show.
    ''' </summary>
    Protected WithEvents Xml2 As System.Web.UI.WebControls.Xml
    ''' <summary>
    ''' Packed value that FnRetPageHdnVal splits by position into module id, screen name, MPT name
    ''' and action.
    ''' </summary>
    Protected WithEvents HdnPageQryStrVal As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnScrType As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents txtGetIt As System.Web.UI.HtmlControls.HtmlInputText
    ''' <summary>
    ''' Current toolbar action code; passed to FnShowMsgPage whenever a value function returns
    ''' something other than "-1".
    ''' </summary>
    Protected WithEvents ToolTxt As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnErrMsgTxt As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents sbModifiedBy As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbModifiedDate As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbRecStatus As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbRecModifiedStatus As System.Web.UI.HtmlControls.HtmlTableCell
    ''' <summary>
    ''' Built as newest action code + "#" + previous content, so the latest action is always at the
    ''' front.
    ''' </summary>
    Protected WithEvents HdnDynTlBrChange As System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' When "Y", ProcEditAction disables all main and sub controls after loading the record.
    ''' </summary>
    Protected WithEvents HDNDisableAll As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents LCBOPurpose As System.Web.UI.WebControls.Label
    Protected WithEvents LFILFilePath As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTPGCaption As System.Web.UI.WebControls.Label

    'Proc     Name        :   ProcDraftAction
    'Purpose              :   Called for saving values as Draft 
    '                         Show a pre-approval message page        
    'Created / Modified
    '*************************************************************************************************
    Private Sub ProcDraftAction()
        Try
            Dim retSaveAction

            ' FnSaveValues is shared by the draft, approval, reject and confirm paths; only the
            ' code passed to FnShowMsgPage differs ("F", "AP", "R", "CN").
            retSaveAction = FnSaveValues()
            ' Any result other than "-1" shows the message page for the current toolbar code and
            ' skips the refresh below.
            If retSaveAction <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                ' Example: ToolTxt "F" and an existing value "A#" give "F#A#".
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ' Both flags True make the next ProcClearAction clear key and non-key fields
                ' together.
                Me.ViewState("ClrKeyFlds") = True
                Me.ViewState("ClrNonKeyFlds") = True
                ' Set to "-1" before FnShowMsgPage(..., True) on each save, execute and delete
                ' path.
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("F", True)
            End If
        Catch
            Throw
        End Try
    End Sub


    'Proc     Name        :   ProcGetHistoryAction
    'Purpose              :   Called to display history of modifications done on the record             
    'Created
    '*************************************************************************************************
    Private Sub ProcGetHistoryAction()
        Try
            Dim retGetHistoryAction
            retGetHistoryAction = FnGetHistoryValues()

            If retGetHistoryAction <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ' Flags False so a later ProcClearAction leaves the loaded history on screen.
                Me.ViewState("ClrKeyFlds") = False
                Me.ViewState("ClrNonKeyFlds") = False
                ' Argument pairs differ by action: (False, True) for history and cancel, (True,
                ' True) for draft, edit and add, (False, False) for unauthorised, (True, False)
                ' for view.
                FnShowNonKeyFlds(False, True)
                FnEnableBtnCtls(True)
                ' Registers under the "focus" key, which ProcClearAction checks so it does not
                ' override this focus.
                SetFocus("txtGetIt")
            End If
        Catch
            Throw
        End Try
    End Sub


    'Proc     Name        :   ProcGetDraftAction
    'Purpose              :   Retrieves a saved draft of a record       
    'Created
    '*************************************************************************************************

    Private Sub ProcGetDraftAction()
        Try
            Dim retGetDraftAction

            retGetDraftAction = FnGetDraftValues()

            If retGetDraftAction <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                Me.ViewState("ClrKeyFlds") = False
                Me.ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
            End If

        Catch
            Throw
        End Try

    End Sub


    'Proc     Name        :   ProcGetUnauthorised
    'Purpose              :   Fetches an Unauthorised record 
    'Created
    '*************************************************************************************************
    Private Sub ProcGetUnauthorised()
        Try
            Dim retGetUnAuthValues
            retGetUnAuthValues = FnGetUnauthorised()

            If retGetUnAuthValues <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                Me.ViewState("ClrKeyFlds") = False
                Me.ViewState("ClrNonKeyFlds") = False
                ' Unlike the history and draft paths, the unauthorised path also disables key and
                ' sub-key controls.
                FnShowNonKeyFlds(False, False)
                FnEnableKeyCtls(False)
                FnEnableSubKeyCtls(False)
                FnEnableBtnCtls(True)
                SetFocus("txtGetIt")
            End If

        Catch
            Throw
        End Try

    End Sub


    'Proc     Name        :   ProcApprovalAction
    'Purpose              :   Called for final approval
    '                         Show a pre-approval message page        
    'Created / Modified
    '*************************************************************************************************
    Private Sub ProcApprovalAction()
        Try
            Dim retSaveAction
            retSaveAction = FnSaveValues()
            If retSaveAction <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                ' Only the approval path clears controls and the dataset after a non-"-1" result;
                ' draft, reject and confirm leave them.
                FnClearCtls()
                FnClearDataset()
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                Me.ViewState("ClrKeyFlds") = True
                Me.ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("AP", True)
            End If
        Catch
            Throw
        End Try
    End Sub


    'Proc     Name        :   ProcRejectAction
    'Purpose              :   Called for final rejection
    '                         Show a pre-approval message page        
    'Created / Modified
    '*************************************************************************************************
    Private Sub ProcRejectAction()
        Try
            Dim retSaveAction

            retSaveAction = FnSaveValues()
            If retSaveAction <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                Me.ViewState("ClrKeyFlds") = True
                Me.ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("R", True)
            End If
        Catch
            Throw
        End Try
    End Sub


    'Proc     Name        :   ProcConfirmAction
    'Purpose              :   Called for confirming an Approved record
    '                         Show a pre-approval message page        
    'Created / Modified
    '*************************************************************************************************
    Private Sub ProcConfirmAction()
        Try
            Dim retSaveAction

            retSaveAction = FnSaveValues()
            If retSaveAction <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                Me.ViewState("ClrKeyFlds") = True
                Me.ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("CN", True)
            End If
        Catch
            Throw
        End Try
    End Sub


    'Proc     Name        :   ProcExecuteAction
    'Purpose              :   Called for Execute Action of the entities on the Page
    '                         after asking for confirmation               
    'Created / Modified
    '*************************************************************************************************
    Private Sub ProcExecuteAction()
        Try
            Dim retExecuteAction
            retExecuteAction = FnExecuteValues()
            If retExecuteAction <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                ' Execute neither refreshes from the dataset nor touches the clear flags, so those
                ' keep their earlier values.
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("E", True)
            End If
        Catch
            Throw
        End Try
    End Sub


    'Proc     Name        :   ProcPrintAction
    'Purpose              :   Called for Print Action of the entities on the Page        
    'Created / Modified
    '*************************************************************************************************

    Private Sub ProcPrintAction()
        Try
            Dim retPrintAction
            retPrintAction = FnPrintValues()
            If retPrintAction <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                Dim dRow As DataRow
                ' Requires at least one row in TBLCONTROLDEF; Rows(0) throws on an empty table,
                ' and the Catch rethrows it.
                dRow = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                ' The URL is opened in a client popup by ProcGenerateRpt, then focus moves to the
                ' first control.
                ProcGenerateRpt(dRow("URL"))
                dRow = Nothing
                FnFocusToFirstCtl()
            End If
        Catch
            Throw
        End Try
    End Sub

    'Proc     Name        :   ProcDeleteAction
    'Purpose              :   Called for deleting records from the Page
    '                         These actions are direct actions      
    'Created / Modified
    '*************************************************************************************************
    Private Sub ProcDeleteAction()
        Try
            Dim retDeleteAction

            retDeleteAction = FnDeleteValues()
            If retDeleteAction <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                ' Delete does not set ClrKeyFlds or ClrNonKeyFlds, so the next clear follows
                ' whatever the previous action left.
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("D", True)
            End If

        Catch
            Throw
        End Try

    End Sub


    'Proc     Name        :   ProcCancelAction
    'Purpose              :   Called for canceling add/edit of all the values and 
    '                         going back to the main/sub menu by destroying the session
    'Created / Modified
    '*************************************************************************************************
    Private Sub ProcCancelAction()
        Try
            ' A child page does not own the parent-form controls, so it skips clearing them.
            If IsChildPage = False Then
                FnClearParentFrmCtls()
                FnClearParentFrmKeyCtls()
            End If

            ' Status-bar cells and their matching column values are blanked together so screen and
            ' stored values agree.
            sbRecStatus.InnerText = ""
            sbRecModifiedStatus.InnerText = ""
            sbModifiedBy.InnerText = ""
            sbModifiedDate.InnerText = ""

            FnChangeColValues("evRecStatus", "", False)
            FnChangeColValues("evRecModifiedStatus", "", False)
            FnChangeColValues("evModifiedBy", "", False)
            FnChangeColValues("evModifiedDate", "", False)
            Xml2.Visible = False
            Me.ViewState("ClrKeyFlds") = True
            Me.ViewState("ClrNonKeyFlds") = True
            Me.ViewState("FocusToCtrl") = Nothing
            ' The parent toolbar action is kept in Session under the screen name followed by
            ' "PrntTlBarAXN"; dropping it lets the next load start without it.
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, Page_Position.SCREEN_NAME) & "PrntTlBarAXN") = Nothing
            Me.ViewState("OMTaskGroup") = Nothing
            FnChangeColValues("evTaskName", "", False)
            ' Non-key controls, the dataset and key controls are cleared before the non-key fields
            ' are shown again.
            FnClearCtls()
            FnClearDataset()
            FnClearKeyCtls()
            FnShowNonKeyFlds(False, True)

        Catch
            Throw
        End Try
    End Sub


    'Proc     Name        :   ProcClearAction
    'Purpose              :   Called for clearing the Contols Value on the Page        
    'Created / Modified
    '*************************************************************************************************
    Private Sub ProcClearAction()
        Try
            ' The flags written by the last action decide which groups are cleared; e.g. after
            ' add, only non-key fields are cleared.
            If Me.ViewState("ClrKeyFlds") = True Then
                FnClearKeyCtls()
                If IsChildPage = False Then
                    FnClearParentFrmKeyCtls()
                End If
                ' Focus moves here only if no "focus" script is already registered in this
                ' request, so an earlier SetFocus wins.
                If IsStartupScriptRegistered("focus") = False Then
                    FnFocusToFirstKCtl()
                End If
            End If

            If Me.ViewState("ClrNonKeyFlds") = True Then
                FnClearCtls()
                If IsChildPage = False Then
                    FnClearParentFrmCtls()
                End If
                If IsStartupScriptRegistered("focus") = False Then
                    FnFocusToFirstCtl()
                End If
            End If
            ' The dataset is cleared whatever the flags say.
            FnClearDataset()
        Catch
            Throw
        End Try
    End Sub


    'Proc     Name        :   ProcEditAction
    'Purpose              :   Called for editing of a raw added in the foarm A2K
    '                         This is a direct action          
    'Created              :   
    'Modified             :   03-01-2004
    '                         Modified for navigation behaviour after add 
    '*************************************************************************************************
    Private Sub ProcEditAction()
        Try
            Dim retEditAction
            ' Edit, add and main-page open all use FnRetValues; they differ in what they do with a
            ' "-1" result.
            retEditAction = FnRetValues()
            If retEditAction <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                ' A modified record gets "D|Y:" after the "#"; e.g. ToolTxt "E" and an existing
                ' value "X" give "E#D|Y:X".
                If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                    HdnDynTlBrChange.Value = ToolTxt.Value + "#D|Y:" + HdnDynTlBrChange.Value 'PRT date:07/03/2009
                Else
                    HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                End If
                Me.ViewState("ClrKeyFlds") = False
                Me.ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
                ' Applied after FnEnableBtnCtls, so the DisableAll option overrides the enabling
                ' done for edit.
                If HDNDisableAll.Value = "Y" Then 'DisableAll option
                    FnEnableCtls(False)
                    FnEnableSubCtls(False)
                End If
            End If

        Catch
            Throw
        End Try
    End Sub


    'Proc     Name        :   ProcAddAction
    'Purpose              :   Called for adding a new rec 
    'Created / Modified
    '*************************************************************************************************
    Private Sub ProcAddAction()
        Try

            Dim retAddAction
            retAddAction = FnRetValues()
            If retAddAction <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else

                ' Add clears non-key controls before refreshing, then leaves ClrNonKeyFlds True so
                ' a later clear empties them again while keeping the keys.
                If IsChildPage = False Then
                    FnClearParentFrmCtls()
                End If
                FnClearCtls()
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                Me.ViewState("ClrKeyFlds") = False
                Me.ViewState("ClrNonKeyFlds") = True
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
            End If
        Catch
            Throw
        End Try
    End Sub


    'Proc     Name        :   ProcMainPgOpenAction
    'Purpose              :   Called to load a new Main Menu through SCR & MPT parameter        
    'Created / Modified
    '*************************************************************************************************
    Private Sub ProcMainPgOpenAction()
        Try
            Dim retMainPgOpenAction
            Dim MnuId As String
            Dim Action As String
            Dim ScrId As String
            Dim MnuPos As String

            ' All four parts are read from the hidden value before FnRetValues runs and are reused
            ' in the redirect URL.
            MnuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, Page_Position.MODULE_ID)
            ScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, Page_Position.SCREEN_NAME)
            MnuPos = FnRetPageHdnVal(HdnPageQryStrVal.Value, Page_Position.MPT_NAME)
            Action = FnRetPageHdnVal(HdnPageQryStrVal.Value, Page_Position.ACTION)

            retMainPgOpenAction = FnRetValues()
            If retMainPgOpenAction <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                ' DoLdCMenu is "N" on the message path and "Y" on the redirect path.
                Me.ViewState("DoLdCMenu") = "N"
            Else
                ' Entity columns and dsFlds are stored before the redirect so they are still there
                ' on the request that follows.
                AsgnEntColintoStorage()
                AsgnDsfldsintoSession()
                Me.ViewState("DoLdCMenu") = "Y"
                If IsChildPage = True Then
                    ' Example: Action "A", MnuId "M1", ScrId "S1", MnuPos "T1", StrScrType "Y"
                    ' give ?ACR=A&MID=M1&SCR=S1&MPT=T1&SCRTYP=Y&CHILD=YES. Passing False does not
                    ' end the response, so the rest of the page lifecycle still runs.
                    Response.Redirect(StrOpenPageName & "?ACR=" & Action & "&MID=" & MnuId & "&SCR=" & ScrId & "&MPT=" & MnuPos & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                Else
                    Response.Redirect(StrOpenPageName & "?ACR=" & Action & "&MID=" & MnuId & "&SCR=" & ScrId & "&MPT=" & MnuPos & "&SCRTYP=" & StrScrType, False)
                End If

            End If
        Catch
            Throw
        End Try
    End Sub


    'Proc     Name        :   ProcViewPgOpenAction
    'Purpose              :   Called to load view of one record        
    'Created
    '*************************************************************************************************
    Private Sub ProcViewPgOpenAction()
        Try
            ' View fixes ToolTxt to "V" first, so the toolbar change below starts with "V#".
            ToolTxt.Value = "V"
            FnChangeToPreTBAction()
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
            Me.ViewState("ClrKeyFlds") = False
            Me.ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, False)
            ' View disables main and sub controls but enables buttons, leaving the record
            ' read-only with working toolbar buttons.
            FnEnableCtls(False)
            FnEnableSubCtls(False)
            FnEnableBtnCtls(True)
            SetFocus("txtGetIt")
        Catch
            Throw
        End Try
    End Sub


    'Proc     Name        :   FnChangeToPreTBAction
    'Purpose              :   This Function Change the ToolBar to Pre Toolbar.        
    'Created              :   
    '*************************************************************************************************
    Private Sub FnChangeToPreTBAction()
        Dim StrScript As String
        Dim st As String
        Try

            ' A screen type kept in ViewState takes priority; otherwise "Y" when blnHasChildPage
            ' is True, else "N".
            If Me.ViewState("ScrType") <> Nothing Then
                st = Me.ViewState("ScrType")
            Else
                If blnHasChildPage = True Then
                    st = "Y"
                Else

                    st = "N"
                End If
            End If
            HdnScrType.Value = Trim(st)
            ' The same trimmed code goes to HdnScrType and to the client calls objTB.Build and
            ' objTB.fnChangeTBBtn.
            StrScript = "<SCRIPT language='javascript'>" & "objTB.Build('" & Trim(st) & "');" & "objTB.fnChangeTBBtn('" & Trim(st) & "');" & "</SCRIPT>"
            ' RegisterStartupScript keeps only the first script for a key in a request, so a
            ' second call with this key does nothing.
            RegisterStartupScript("ChangeToPreTBAction", StrScript)
        Catch
            Throw
        End Try
    End Sub


    'Proc     Name        :   SetFocus
    'Purpose              :   Sets the focus as specified 
    'Created              :   
    '*************************************************************************************************
    Private Sub SetFocus(ByVal ctrl As String)
        Try
            Dim strScript As String

            ' The client script only calls focus() when the element with this id is not disabled.
            strScript = "<SCRIPT language='javascript'>if (document.getElementById('" & ctrl & "').disabled == false){" & "document.getElementById('" & ctrl & "').focus()};" & "</SCRIPT>"
            RegisterStartupScript("focus", strScript)
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' strTaskGroup is emitted as raw script text; IsFromPB picks the key "DefaultOMTask" instead
    ''' of "OMTask", so both kinds can be registered in one request.
    ''' </summary>
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)

        Try
            Dim strScript As String
            strScript = "<SCRIPT language='javascript'>" & (strTaskGroup) & "</SCRIPT>"
            If Not IsFromPB Then
                RegisterStartupScript("OMTask", strScript)
            Else
                RegisterStartupScript("DefaultOMTask", strScript)
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Blanks seven columns in every TBLOMTASK row but keeps the rows; the ByRef parameter hides
    ''' the page field of the same name.
    ''' </summary>
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Try
            Dim intDSLoop As Integer
            Dim drowOMTASK As DataRow
            For intDSLoop = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                drowOMTASK = dsFlds.Tables("TBLOMTASK").Rows(intDSLoop)
                drowOMTASK.Item("CTLID") = ""
                drowOMTASK.Item("ENABLE") = ""
                drowOMTASK.Item("VISIBLE") = ""
                drowOMTASK.Item("READONLY") = ""
                drowOMTASK.Item("ROWHIDE") = ""
                drowOMTASK.Item("CLEARCTL") = ""
                drowOMTASK.Item("FOCUSTOCTRL") = ""
                drowOMTASK = Nothing
            Next
        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As DataView)
        ' The prefix is position 1 of the packed hidden value; it is read outside the Try, so a
        ' failure here is not passed through the Catch.
        Dim Prefix As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
        Try

            Dim index As Integer
            Dim xmlNodeList As XmlNodeList
            Dim nodeName As XmlNode
            Dim strQuery As String

            For index = 0 To (DView.Count() - 1)


                ' Mid from Prefix.Length + 2 drops the prefix and one separator character; e.g.
                ' prefix "ABC" and name "ABC_Purpose" give "Purpose".
                strQuery = ("DETAIL/Table[PageCtlName='" & Mid(DView(index).Item("Name"), Prefix.Length + 2) & "']/PageCtlName")
                nodeName = xmlDoc.SelectSingleNode(strQuery)

                If Not IsNothing(nodeName) Then
                    ' Only the first PageCtlCaption beside the matched name is replaced; view rows
                    ' with no match in the document are skipped.
                    xmlNodeList = nodeName.ParentNode().SelectNodes("PageCtlCaption")

                    If xmlNodeList.Count > 0 Then
                        xmlNodeList.Item(0).InnerText = (DView(index).Item("Value"))

                    End If
                End If
            Next

        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcChildMenu(ByVal StrToolTxt As String)
        Try

            Dim mDataSet As New DataSet
            Dim ind1 As Integer
            Dim MenuId As String
            Dim xmlstr As String
            Dim xmlDoc As New XmlDocument
            Dim ind2 As Integer
            Dim DSRel As DataRelation

            ' A non-empty MID query-string value wins over the module id in the hidden field.
            If Request.QueryString("MID") <> "" Then
                MenuId = Request.QueryString("MID")
            Else
                MenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, Page_Position.MODULE_ID)
            End If

            'Om call
            mDataSet = ObjOmMgr.FnGetChildMnuDetl((Session("evUsrId") + FnRetPageHdnVal(HdnPageQryStrVal.Value, Page_Position.SCREEN_NAME) + FnDateTimeStamp(Global_asax.DateFormat)), StrToolTxt, Session("evUsrId"), MenuId, Session("evJobRole"))
            mDataSet.DataSetName = ("menubars")


            If mDataSet.Tables.Count > 0 Then
                mDataSet.Tables(0).TableName = "menus"
                ' A first column named "Exit" hides the menu and ends the method before any XML is
                ' built.
                If mDataSet.Tables(0).Columns(0).ColumnName = "Exit" Then
                    Xml2.Visible = False
                    Exit Sub
                End If
            End If

            If mDataSet.Tables.Count > 1 Then

                ' A second table with no rows also hides the menu.
                If mDataSet.Tables(1).Rows.Count = 0 Then
                    Xml2.Visible = False
                    Exit Sub
                Else
                    mDataSet.Tables(1).TableName = "items"
                    ' The nested relation from menus column 0 to items column 0 makes GetXml write
                    ' each item inside its menu element.
                    DSRel = New DataRelation("items", mDataSet.Tables(0).Columns(0), mDataSet.Tables(1).Columns(0), True)
                    mDataSet.Relations.Add(DSRel)
                    DSRel.Nested = True
                End If
            End If

            ' Tables from index 1 on are renamed items1, items2, and so on; each is linked from
            ' its column 1 to column 0 of the next table, nested the same way.
            For ind1 = 1 To mDataSet.Tables.Count - 1
                mDataSet.Tables(ind1).TableName = ("items" & ind1)
                If (ind1 + 1) <= mDataSet.Tables.Count - 1 Then
                    DSRel = New DataRelation("items" & ind1, mDataSet.Tables(ind1).Columns(1), mDataSet.Tables(ind1 + 1).Columns(0), True)
                    mDataSet.Relations.Add(DSRel)
                    DSRel.Nested = True
                End If
            Next

            xmlstr = mDataSet.GetXml()

            If mDataSet.Tables.Count > 1 Then
                For ind2 = 1 To mDataSet.Tables.Count - 1
                    ' Renames numbered tags back to plain items so every level uses one element
                    ' name; e.g. <items2> becomes <items>.
                    xmlstr = Replace(xmlstr, "<items" & ind2 & ">", "<items>")
                    xmlstr = Replace(xmlstr, "</items" & ind2 & ">", "</items>")
                Next
            End If

            ' With no tables at all, Xml2 is left as it was.
            If mDataSet.Tables.Count > 0 Then
                xmlDoc.LoadXml(xmlstr)
                Xml2.Document = xmlDoc
                Xml2.Visible = True
            End If

        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Try

            ' Backslashes are doubled so the JavaScript string literal keeps single ones; e.g.
            ' C:\r\a.pdf is written as C:\\r\\a.pdf.
            StrReportPath = StrReportPath.Replace("\", "\\")
            Dim strScript As String
            strScript = "<script language='javascript'>window.open('" & StrReportPath & "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')</script>"
            RegisterStartupScript("OpenReport", strScript)

        Catch
            Throw

        End Try

    End Sub
    'Procedure Name     :   ProcAsgnValToCaptn
    'Purpose            :   Proc will Assign Caption as per Language
    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)
        Try
            Dim strPgDesc As String
            ' The module id is the resource-key prefix; e.g. "M1" gives keys "M1_PGCaption",
            ' "M1_Purpose" and "M1_FilePath".
            strPgDesc = FnRetPageHdnVal(HdnPageQryStrVal.Value, Page_Position.MODULE_ID)
            ' All three labels are filled the same way, each with its own default text, control
            ' key and resource caption read in strlang.
            LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "Collection Report", "PGCaption", objTdll.FNReadResource(strPgDesc & "_PGCaption", strlang, "CAPTION"))
            LCBOPurpose.Text = FnAsgnCaptn(xmlDoc, "Purpose", "Purpose", objTdll.FNReadResource(strPgDesc & "_Purpose", strlang, "CAPTION"))
            LFILFilePath.Text = FnAsgnCaptn(xmlDoc, "FilePath", "FilePath", objTdll.FNReadResource(strPgDesc & "_FilePath", strlang, "CAPTION"))
        Catch
            Throw
        End Try
    End Sub

End Class
