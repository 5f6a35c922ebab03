Imports System.Data
Imports System.Data.SqlClient
Imports OraTransactionMgr
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports TTImageControl
Imports TTCalendar
Imports ColCol = System.Collections.ObjectModel
Imports System.Text.RegularExpressions
Imports System.Web.HttpContext
Partial Public Class UL_DivPayment_Add
    Inherits System.Web.UI.Page

#Region "Procedure Menu and Collection"
    ''*******************************************************************
    ''Name of the Sub: ProcBtnUp
    ''Arguments: 
    ''Return Value:  
    ''Functionality: Procedure to open the Up Menu (Passing Query String)
    ''*******************************************************************
    Private Sub ProcBtnUp()
        Try
            Dim objDsMenuDet As New DataSet
            Dim strLinkUrl, strPagePath, strQryStr As String
            Dim strUpMenuScript As String
            Dim drDetlRow As DataRow

            ' The first argument joins the screen ID, the user ID and the current time of day.
            objDsMenuDet = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            If objDsMenuDet.Tables.Count > 0 Then
                ' Only the first row of the first table is read. The method relies on that row
                ' being present whenever a table comes back.
                drDetlRow = objDsMenuDet.Tables(0).Rows(0)
                strQryStr = HdnPageQryStrVal.Value
                ' This writes the field as "MId|ScrId|MenuPath|AccessRights". Positions 1 to 4 are
                ' the ones read as menu ID, screen ID, menu path and access rights elsewhere on
                ' this page. For "M1|S2|P|RW", position 2 gives "S2".
                HdnPageQryStrVal.Value = FnChkDBNull(drDetlRow("MId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drDetlRow("ScrId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drDetlRow("MenuPath").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drDetlRow("AccessRights").Trim, "String")
                strLinkUrl = FnChkDBNull(drDetlRow("link").Trim, "String")
                strPagePath = FnChkDBNull(drDetlRow("MnuType").Trim, "String")
                If strPagePath = "M" Then
                    strLinkUrl = strLinkUrl
                Else
                    ' Links that are not of type "M" get the target's rights and IDs as a query
                    ' string. With the fields above this gives "link?ACR=RW&MID=M1&SCR=S2&MPT=P".
                    ' Links of type "M" are used as they are.
                    strLinkUrl = strLinkUrl & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If
                HdnPageQryStrVal.Value = strQryStr
                drDetlRow = Nothing
                strUpMenuScript = "<SCRIPT language='javascript'>FnLinkUp('" & strLinkUrl & "')</SCRIPT>"
                ' RegisterStartupScript keeps only the first script registered under a key in a
                ' response. This key differs from the one used by ProcBtnClose.
                RegisterStartupScript("UpMenu", strUpMenuScript)
            End If
        Catch
            Throw
        End Try
    End Sub
    ''*******************************************************************
    ''Name of the Sub: ProcBtnClose
    ''Arguments: 
    ''Return Value:  
    ''Functionality: Procedure to open the Top Menu
    ''*******************************************************************
    Private Sub ProcBtnClose()
        Try
            Dim objDsMenuDet As New DataSet
            Dim strLinkUrl, strPagePath, strQryStr As String
            Dim strCloseMenuScript As String
            Dim drDetlRow As DataRow

            ' Same steps as ProcBtnUp, but the target comes from the top menu and the script is
            ' registered under its own key.
            objDsMenuDet = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            If objDsMenuDet.Tables.Count > 0 Then
                drDetlRow = objDsMenuDet.Tables(0).Rows(0)
                strQryStr = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(drDetlRow("MId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drDetlRow("ScrId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drDetlRow("MenuPath").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drDetlRow("AccessRights").Trim, "String")
                strLinkUrl = FnChkDBNull(drDetlRow("link").Trim, "String")
                strPagePath = FnChkDBNull(drDetlRow("MnuType").Trim, "String")
                If strPagePath = "M" Then
                    strLinkUrl = strLinkUrl
                Else
                    strLinkUrl = strLinkUrl & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If
                HdnPageQryStrVal.Value = strQryStr
                drDetlRow = Nothing
                strCloseMenuScript = "<SCRIPT language='javascript'>FnLinkUp('" & strLinkUrl & "')</SCRIPT>"
                RegisterStartupScript("CloseMenu", strCloseMenuScript)
            End If
        Catch
            Throw
        End Try
    End Sub
    ''*******************************************************************
    ''Name of the Sub: AsgnEntColintoStorage
    ''Arguments: 
    ''Return Value:  
    ''Functionality: Function to assign entity varible collection into session
    ''*******************************************************************
    Private Sub AsgnEntColintoStorage()
        Try
            Dim strCatKey As String
            strCatKey = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            ' The key starts with the screen ID, so different screens in one session keep separate
            ' collections.
            If Session(strCatKey & "EntColl") Is Nothing Then
                Session.Add(strCatKey & "EntColl", ColnEntVar)
            Else
                Session(strCatKey & "EntColl") = ColnEntVar
            End If
        Catch
            Throw
        End Try
    End Sub
    ''*******************************************************************
    ''Name of the Sub: GetEntColFrmStorage
    ''Arguments: 
    ''Return Value:  
    ''Functionality: Function to assign Session value of entity variable collection into existing entity variable collection
    ''*******************************************************************
    Private Sub GetEntColFrmStorage()
        Try
            Dim strCatKey As String
            strCatKey = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not Session(strCatKey & "EntColl") Is Nothing Then
                ColnEntVar = Session(strCatKey & "EntColl")
            Else 'goes to else condition incase of IFrame
                procInitEntVar() 'Initialise the Entity Variable Collection
            End If
        Catch
            Throw
        End Try
    End Sub
    ''*******************************************************************
    ''Name of the Sub: AsgnDsfldsintoSession
    ''Arguments: 
    ''Return Value:  
    ''Functionality: Function to assign dsflds value into session
    ''*******************************************************************
    Private Sub AsgnDsfldsintoSession()
        Try
            Dim strCatKey As String
            strCatKey = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(strCatKey & "Dsflds") Is Nothing Then
                Session.Add(strCatKey & "Dsflds", dsFlds)
            Else
                Session(strCatKey & "Dsflds") = dsFlds
            End If
        Catch
            Throw
        End Try
    End Sub
    ''*******************************************************************
    ''Name of the Sub: GetDsfldsFrmSession
    ''Arguments: 
    ''Return Value:  
    ''Functionality: Function to assign Session value of dsflds into dsflds
    ''*******************************************************************
    Private Sub GetDsfldsFrmSession()
        Try
            Dim strCatKey As String
            strCatKey = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            ' Unlike the entity collection, dsFlds stays as it was when nothing is stored.
            If Not Session(strCatKey & "Dsflds") Is Nothing Then
                dsFlds = Session(strCatKey & "Dsflds")
            End If
        Catch
            Throw
        End Try
    End Sub
    ''*******************************************************************
    ''Name of the Sub: ProcRefreshSessions
    ''Arguments: 
    ''Return Value:  
    ''Functionality: Procedure to Referesh the Branch and Company Date
    ''*******************************************************************
    Private Sub ProcRefreshSessions()
        Try
            ' The user's browser language is used when set. Otherwise the branch default is used.
            If Not IsNothing(Session("evUsrBrwLang")) Then
                strlang = Session("evUsrBrwLang")
            Else
                strlang = Session("evBrDefLangId")
            End If
            ' The business date comes from the session, while the panel below shows the server's
            ' calendar date. The two can differ.
            tdBusDt.InnerText = Session("evBusnsDt")
            sbDatePnl.InnerText = Now.Date()
            FnRecModifyStatus(False)
            ' The screen type is read again from the SCRTYP query string on each call.
            StrScrType = Request.QueryString("SCRTYP")
        Catch
            Throw
        End Try
    End Sub
    ''*******************************************************************
    ''Name of the Sub: ProcAsgnEntValues
    ''Arguments: 
    ''Return Value:  
    ''Functionality: Procedure to assign the page root Entity values like Menu ID., to the Applicaiton session varible
    ''*******************************************************************
    Private Sub ProcAsgnEntValues()
        Try
            HdnMenuID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            HdnScreenID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            tdMenuPath.InnerText = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            tdBankName.InnerText = Session("evBnkName") & "-" & Session("evBrName")
            LBLCmpName.Text = Session("evCmpName")
            tdPrdDesc.InnerText = Session("evPrdDesc")
            sbUsrPnl.InnerText = Session("evUsrId") & "[" & Session("evJobRole") & "]"
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "Procedure Draft Action Toolbar"
    ''*******************************************************************
    ''Name of the Sub: ProcDraftAction
    ''Arguments: 
    ''Return Value:  
    ''Functionality: Procedure call when a draft action toolbar is clicked
    ''*******************************************************************
    Private Sub ProcDraftAction()
        Try
            Dim objReturn
            objReturn = FnSaveValues()
            ' "-1" from the save means it succeeded and the action goes on. Any other value shows
            ' the message for the current toolbar code and stops.
            If objReturn <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim)
            Else
                FnRetriveFromDs()
                ' The current toolbar code is put in front of the previous value with "#". For
                ' example, "E" followed by draft "F" gives "F#E".
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ' Both flags are True so that the next Clear resets key and non-key fields.
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1" 'This flag denotes whether the TB action has to continue- Reset to -1
                ' The code passed ("F", "AP", "R", "CN", "E", "D") selects which confirmation
                ' message is shown.
                FnShowMsgPage("F", True) 'To Shows the Confirm Message
            End If

        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "Procedure History Action Toolbar"
    ''*******************************************************************
    ''Name of the Sub: ProcGetHistoryAction
    ''Arguments: 
    ''Return Value:  
    ''Functionality: Procedure call when a get History toolbar is clicked
    ''*******************************************************************
    Private Sub ProcGetHistoryAction()
        Try
            Dim objReturn
            objReturn = FnGetHistoryValues()
            If objReturn <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(False, True)
                FnEnableBtnCtls(True)
                ' After a query action the cursor is placed on the Get It button.
                SetFocus("txtGetIt") 'In Query action Set Focus to the Get It Button
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "Procedure GetDraft Action Toolbar"
    ''*******************************************************************
    ''Name of the Sub: ProcGetDraftAction
    ''Arguments: 
    ''Return Value:  
    ''Functionality: Procedure call when a Get Draft toolbar is clicked
    ''*******************************************************************
    Private Sub ProcGetDraftAction()
        Try
            Dim objReturn
            objReturn = FnGetDraftValues()
            If objReturn <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                ' Get Draft shows the non-key fields for editing, while Get History and Get
                ' Unauthorised show them read-only.
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "Procedure GetUnauthorised Action"
    ''*******************************************************************
    ''Name of the Sub: ProcGetUnauthorised
    ''Arguments: 
    ''Return Value:  
    ''Functionality: Procedure call when a Get UnAuthorised is clicked
    ''*******************************************************************
    Private Sub ProcGetUnauthorised()
        Try
            Dim objReturn
            objReturn = FnGetUnauthorised()
            If objReturn <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(False, False)
                ' Get Unauthorised also locks the key and sub-key fields, so the loaded record
                ' cannot be switched before acting on it.
                FnEnableKeyCtls(False)
                FnEnableSubKeyCtls(False)
                FnEnableBtnCtls(True)
                SetFocus("txtGetIt") 'In Query action Set Focus to the Get It Button
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "Procedure Approval Action"
    ''*******************************************************************
    ''Name of the Sub: ProcApprovalAction
    ''Arguments: 
    ''Return Value:  
    ''Functionality: Procedure call when a Approval toolbar is clicked
    ''*******************************************************************
    Private Sub ProcApprovalAction()
        Try
            Dim objReturn
            objReturn = FnSaveValues()
            If objReturn <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1" 'This flag denotes whether the TB action has to continue- Reset to -1
                FnShowMsgPage("AP", True) 'To Shows the Confirm Message
            End If

        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "Procedure Reject Action"
    ''*******************************************************************
    ''Name of the Sub: ProcRejectAction
    ''Arguments: 
    ''Return Value:  
    ''Functionality: Procedure call when a Reject toolbar is clicked
    ''*******************************************************************
    Private Sub ProcRejectAction()
        Try
            Dim objReturn
            objReturn = FnSaveValues()
            If objReturn <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1" 'This flag denotes whether the TB action has to continue- Reset to -1
                FnShowMsgPage("R", True) 'To Shows the Confirm Message
            End If

        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "Procedure Confirm Action"
    ''*******************************************************************
    ''Name of the Sub: ProcConfirmAction
    ''Arguments: 
    ''Return Value:  
    ''Functionality: Procedure call when a Confirm toolbar is clicked
    ''*******************************************************************
    Private Sub ProcConfirmAction()
        Try
            Dim objReturn
            objReturn = FnSaveValues()
            If objReturn <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1" 'This flag denotes whether the TB action has to continue- Reset to -1
                FnShowMsgPage("CN", True) 'To Shows the Confirm Message
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "Procedure Execute Action"
    ''*******************************************************************
    ''Name of the Sub: ProcExecuteAction
    ''Arguments: 
    ''Return Value:  
    ''Functionality: Procedure call when a Execute toolbar is clicked
    ''*******************************************************************
    Private Sub ProcExecuteAction()
        Try
            Dim objReturn
            ' Unlike the other save actions, Execute neither reloads from the dataset nor changes
            ' the clear flags. Those flags keep the values left by the action before it.
            objReturn = FnExecuteValues()
            If objReturn <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim)
            Else
                HdnErrMsgTxt.Value = "-1" 'This flag denotes whether the TB action has to continue- Reset to -1
                FnShowMsgPage("E", True) 'To Shows the Confirm Message
            End If

        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "Procedure Print Action"
    ''*******************************************************************
    ''Name of the Sub: ProcPrintAction
    ''Arguments: 
    ''Return Value:  
    ''Functionality: Procedure call when a Print toolbar is clicked
    ''*******************************************************************
    Private Sub ProcPrintAction()
        Try
            Dim objReturn
            Dim drToolRow As DataRow
            objReturn = FnPrintValues()
            If objReturn <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim)
            Else
                ' The report URL is read from the first row of TBLCONTROLDEF. dsFlds must hold
                ' that table with a row before Print is used.
                drToolRow = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                ProcGenerateRpt(drToolRow("URL")) 'Wrapper call for Rpt . URL - Report Layout Designer Form
                drToolRow = Nothing
                FnFocusToFirstCtl()
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "Procedure Delete Action"
    ''*******************************************************************
    ''Name of the Sub: ProcDeleteAction
    ''Arguments: 
    ''Return Value:  
    ''Functionality: Procedure call when a Delete toolbar is clicked
    ''*******************************************************************
    Private Sub ProcDeleteAction()
        Try
            Dim objReturn
            objReturn = FnDeleteValues()
            If objReturn <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                HdnErrMsgTxt.Value = "-1" 'This flag denotes whether the TB action has to continue- Reset to -1
                FnShowMsgPage("D", True) 'To Shows the Delete Message
            End If

        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "Procedure Cancel Action"
    ''*******************************************************************
    ''Name of the Sub: ProcCancelAction
    ''Arguments: 
    ''Return Value:  
    ''Functionality: Procedure call when a Cancel toolbar is clicked
    ''*******************************************************************
    Private Sub ProcCancelAction()
        Try
            ' The parent frame's controls are cleared only when this page is not a child page.
            If IsChildPage = False Then
                FnClearParentFrmCtls()
                FnClearParentFrmKeyCtls()
            End If
            sbRecStatus.InnerText = ""
            sbRecModifiedStatus.InnerText = ""
            sbModifiedBy.InnerText = ""
            sbModifiedDate.InnerText = ""
            ' The status bar and the matching entity values are both emptied, so they stay in
            ' step.
            FnChangeColValues("evRecStatus", "")
            FnChangeColValues("evRecModifiedStatus", "")
            FnChangeColValues("evModifiedBy", "")
            FnChangeColValues("evModifiedDate", "")
            Xml2.Visible = False
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            ViewState("FocusToCtrl") = Nothing
            ' The parent toolbar action is stored per screen ID and is dropped on cancel.
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN") = Nothing
            ViewState("OMTaskGroup") = Nothing
            FnChangeColValues("evTaskName", "")
            FnClearCtls()
            FnClearDataset()
            FnClearKeyCtls()
            ' After cancel only the key fields stay visible until a record is loaded again.
            FnShowNonKeyFlds(False, True) 'In Cancel Action First time Hide the Non Key control
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "Procedure Clear Action"
    ''*******************************************************************
    ''Name of the Sub: ProcClearAction
    ''Arguments: 
    ''Return Value:  
    ''Functionality: Procedure call when a Clear toolbar is clicked
    ''*******************************************************************
    Private Sub ProcClearAction()
        Try
            ' These flags are set by the other toolbar actions. After draft, approve, reject,
            ' confirm or cancel both are True, so Clear wipes everything. After a get, edit or
            ' view both are False, so only the dataset is cleared. After Add only the non-key
            ' fields are cleared.
            If ViewState("ClrKeyFlds") = True Then
                FnClearKeyCtls()
                If IsChildPage = False Then FnClearParentFrmKeyCtls()
                ' Focus moves here only when no "focus" script is registered yet in this response.
                ' An earlier SetFocus call therefore keeps its target.
                If Not IsStartupScriptRegistered("focus") Then FnFocusToFirstKCtl()
            End If
            If ViewState("ClrNonKeyFlds") = True Then
                FnClearCtls()
                If IsChildPage = False Then FnClearParentFrmCtls()
                If Not IsStartupScriptRegistered("focus") Then FnFocusToFirstCtl()
            End If
            ' The dataset is cleared whatever the two flags say.
            FnClearDataset()
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "Procedure Edit Action"
    ''*******************************************************************
    ''Name of the Sub: ProcEditAction
    ''Arguments: 
    ''Return Value:  
    ''Functionality: Procedure call when a Edit toolbar is clicked
    ''*******************************************************************
    Private Sub ProcEditAction()
        Try
            Dim objReturn
            objReturn = FnRetValues()
            If objReturn <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim)
            Else
                FnRetriveFromDs()
                ' A record whose modified status is "Y" gets "D|Y:" added after the "#". For
                ' example, the code "E" with a previous value "X" gives "E#D|Y:X".
                If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                    HdnDynTlBrChange.Value = ToolTxt.Value & "#D|Y:" & HdnDynTlBrChange.Value
                Else
                    HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                End If
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)

                ' HDNDisableAll "Y" turns the controls off again after the edit path has shown
                ' them, leaving the record read-only.
                If HDNDisableAll.Value = "Y" Then
                    FnEnableCtls(False)
                    FnEnableSubCtls(False)
                End If
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "Procedure Add Action"
    ''*******************************************************************
    ''Name of the Sub: ProcAddAction
    ''Arguments: 
    ''Return Value:  
    ''Functionality: Procedure call when a Add toolbar is clicked
    ''*******************************************************************
    Private Sub ProcAddAction()
        Try
            Dim objReturn
            objReturn = FnRetValues()

            If objReturn <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim)
            Else
                ' The controls are cleared before FnRetriveFromDs runs. Reversing the order would
                ' wipe whatever it puts into them.
                If IsChildPage = False Then FnClearParentFrmCtls()
                FnClearCtls()
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ' Add keeps the key fields for the next Clear and marks only the non-key fields
                ' for clearing.
                ViewState("ClrNonKeyFlds") = True
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "Procedure Main Page Open Action"
    ''*******************************************************************
    ''Name of the Sub: ProcMainPgOpenAction
    ''Arguments: 
    ''Return Value:  
    ''Functionality: Procedure call when a Main Page Open toolbar is clicked
    ''*******************************************************************
    Private Sub ProcMainPgOpenAction()
        Try
            Dim objReturn
            Dim strMenuID, strScrID, strMenuPath, strACR As String
            strMenuID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            strScrID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            strMenuPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            strACR = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            objReturn = FnRetValues()
            If objReturn <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim)
                ' DoLdCMenu is "N" when loading fails and "Y" when the page opens.
                ViewState("DoLdCMenu") = "N"
            Else

                ' The entity collection and dsFlds are saved to the session before switching to
                ' view mode. GetEntColFrmStorage and GetDsfldsFrmSession read them back under this
                ' screen's key.
                AsgnEntColintoStorage()
                AsgnDsfldsintoSession()
                ViewState("DoLdCMenu") = "Y"
                ProcViewPgOpenAction()
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "Procedure View Page Open Action"
    ''*******************************************************************
    ''Name of the Sub: ProcViewPgOpenAction
    ''Arguments: 
    ''Return Value:  
    ''Functionality: Procedure call when a View Page open toolbar is clicked
    ''*******************************************************************
    Private Sub ProcViewPgOpenAction()
        Try
            ' ToolTxt is set to "V" first, so that the toolbar history below records the view
            ' action.
            ToolTxt.Value = "V"
            FnChangeToPreTBAction()
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, False)
            FnEnableCtls(False)
            FnEnableSubCtls(False)
            FnEnableBtnCtls(True)
            SetFocus("txtGetIt")
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "Procedure ToolBar movements"
    ''*******************************************************************
    ''Name of the Sub: FnChangeToPreTBAction
    ''Arguments: 
    ''Return Value:  
    ''Functionality: Function call to enable disable the disableenable control
    ''*******************************************************************
    Private Sub FnChangeToPreTBAction()
        Try
            Dim strScript, strScrType As String
            ' ScrType held in ViewState takes priority. An empty string compares equal to Nothing
            ' here, so it falls back like a missing value: "Y" when the page has a child page, "N"
            ' otherwise.
            If ViewState("ScrType") <> Nothing Then
                strScrType = ViewState("ScrType")
            Else
                If blnHasChildPage = True Then
                    strScrType = "Y"
                Else
                    strScrType = "N"
                End If
            End If
            HdnScrType.Value = Trim(strScrType)
            ' The same trimmed screen type goes to the hidden field and to both client toolbar
            ' calls, so server and browser agree.
            strScript = "<SCRIPT language='javascript'>objTB.Build('" & Trim(strScrType) & "');objTB.fnChangeTBBtn('" & Trim(strScrType) & "');</SCRIPT>"
            RegisterStartupScript("ChangeToPreTBAction", strScript)
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "Procedure Set Focus For Get Actions"
    ''*******************************************************************
    ''Name of the Sub: SetFocus
    ''Arguments: ctrl - ASP Control
    ''Return Value:  Focus script
    ''Functionality: Set Focus Impleneted to set focus to any control after we click the toolbar buttons
    ''Function - Part of Toolbar Movement Function
    ''*******************************************************************
    Private Sub SetFocus(ByVal ctrl As String)
        Try
            Dim strFocusScript As String

            ' The script focuses only an enabled element. ctrl must be the client ID of an element
            ' on the page.
            strFocusScript = "<SCRIPT language='javascript'>if (document.getElementById('" & ctrl & "').disabled == false){document.getElementById('" & ctrl & "').focus()};</SCRIPT>"
            ' Every focus request shares the key "focus", so only the first one in a response
            ' takes effect.
            RegisterStartupScript("focus", strFocusScript)
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "Procedure Register Startup Script for Top Menus"
    ''*******************************************************************
    ''Name of the Sub: ProcRegStartOMTask
    ''Arguments: strTaskGroup - Task Group in OM
    ''Return Value:  Startup Script
    ''Functionality: Procedure to register startup script so that Tasks can be called automatically
    ''When this screen is called from OM Screens
    ''*******************************************************************
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Try
            Dim strStOMTskScript As String

            ' strTaskGroup is placed in the script block as it is, so callers must pass
            ' JavaScript.
            strStOMTskScript = "<SCRIPT language='javascript'>" & strTaskGroup & "</SCRIPT>"
            ' Separate keys let a task script and a default task script both be emitted in one
            ' response.
            If IsFromPB = False Then
                RegisterStartupScript("OMTask", strStOMTskScript)
            Else
                RegisterStartupScript("DefaultOMTask", strStOMTskScript)
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

End Class
