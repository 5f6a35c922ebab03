Partial Public Class UL_RefinanceClaimAcCrtn
    Inherits System.Web.UI.Page

#Region "Page Events"

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Init
        Try
            InitializeComponent()
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    'Checks the session and the menu rights, then loads the screen (first load) or its stored state (postback).
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Dim StrRtnVal() As String
            RegisterStartupScript("SessionExp", "<script language=javascript> window.setTimeout('FnSessionEnded()'," & CStr(Session.Timeout * 60 * 1000) & ")</script>")
            If Session("evUsrId") = "" Then
                RegisterStartupScript("Login", "<SCRIPT language='javascript'>FnLinkUp('/UI_login.aspx')</SCRIPT>")
                blnSkipPostBackEvents = True
                Exit Sub
            End If
            If Not IsPostBack Then
                FnVerifyChildPage()
                FnInitScrSessions()
            Else
                IsChildPage = CBool(Me.ViewState("IsChildPage"))
            End If
            Session("UNQID") = Session.SessionID
            StrRtnVal = objSecurity.FuncisMnuValid(Session("UNQID"), Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), FnDateTimeStamp(Global_asax.DateFormat), Session("evBrId"), Session("evJobRole"), StrErrMsg)
            If StrRtnVal(0) <> "-1" Then
                If Me.ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    Exit Sub
                End If
                Me.ViewState("IsFromPostBack") = "True"
                StrRtnErrMsg = StrRtnVal(1)
                FnShowMsgPage("PB", False)
                blnSkipPostBackEvents = True
                Exit Sub
            End If
            If Session("evScrType") <> Nothing And Trim(Session("evScrType")) <> "" Then
                Me.ViewState("ScrType") = Trim(Session("evScrType"))
                Session("evScrType") = ""
                HdnScrType.Value = Trim(Me.ViewState("ScrType"))
            End If
            GetEntColFrmStorage()
            ProcRefreshSessions()
            If Me.ViewState("OMTaskGroup") <> Nothing Then ProcRegStartOMTask(Me.ViewState("OMTaskGroup"), False)
            If Not IsPostBack Then
                BtnParent.Visible = False
                BtnClose.Visible = False
                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    FnInitDataset()
                    procInitEntVar()
                Else
                    GetDsfldsFrmSession()
                End If
                ProcAsgnEntValues()
                Dim XmlDoc As New XmlDocument
                XmlDoc.LoadXml(FnXMLforCaption())
                ProcAsgnValToCaptn(XmlDoc)
                StrXmlCaption = XmlDoc.InnerXml
                objOMan.ScrXmlCaption = StrXmlCaption
                Me.ViewState("StrXmlCaption") = StrXmlCaption
                StrDetXmlSchema = dsFlds.GetXmlSchema()
                objOMan.ScrXmlSchema = StrDetXmlSchema
                Me.ViewState("StrDetXmlSchema") = StrDetXmlSchema
                objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "PageLoad")
                For Each StrCombo As String In New String() {"CBOIntFreq", "CBOIntPay", "CBOIntCalc", "CBOIntmode", "CBOPrinrepay", "CBOClaimBased"}
                    FnCtlSpecTasks(StrCombo)
                Next
                If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then ProcViewPgOpenAction()
                If Session("BtnTriggered") = "btnGetIt" Then
                    Session.Remove("BtnTriggered")
                    FnGetItAction()
                End If
                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    If IsChildPage Then
                        BtnParent.Visible = True
                        FnRetSessionVar()
                    Else
                        BtnClose.Visible = True
                        If ToolTxt.Value = "Z" Or ToolTxt.Value = "" Then ProcCancelAction()
                    End If
                    If FnPageInitFuncs() <> "-1" Then
                        Me.ViewState("IsFromPostBack") = "True"
                        FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
                        Exit Sub
                    End If
                    FnRetriveFromDs()
                    HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                    Me.ViewState("DefaultOMTask") = Me.ViewState("OMTaskGroup")
                End If
            Else
                StrDetXmlSchema = Me.ViewState("StrDetXmlSchema")
                StrXmlCaption = Me.ViewState("StrXmlCaption")
                objOMan.ScrXmlCaption = StrXmlCaption
                objOMan.ScrXmlSchema = StrDetXmlSchema
                GetDsfldsFrmSession()
            End If
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private blnSkipPostBackEvents As Boolean = False
    Protected Overrides Sub RaisePostBackEvent(ByVal sourceControl As System.Web.UI.IPostBackEventHandler, ByVal eventArgument As String)
        If blnSkipPostBackEvents Then Exit Sub
        MyBase.RaisePostBackEvent(sourceControl, eventArgument)
    End Sub

    Private Sub Page_PreRender(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.PreRender
        Try
            Dim StrPageKey As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not IsPostBack Then
                Session.Remove(StrPageKey & "PrntTlBarAXN")
                Session.Remove(StrPageKey & "CALLED")
            End If
            If Not IsStartupScriptRegistered("ExecuteTask") Then FnExecuteTask(True)
            RegisterStartupScript("OnProcessEnd", "<script language=JavaScript>fnOnProcessEnd();</script>")
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnToolHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick
        Try
            FnToolbarActions(ToolTxt.Value.Trim, False)
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHidden.ServerClick
        Try
            If FnUIEventRtnFuncs("btnHidden", "ServerClick") <> "-1" Then
                Me.ViewState("IsFromEvent") = "True#btnHidden"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            End If
            FnRetriveFromDs()
            FnAssgnSessValFrmOM()
            If FnRtnColValue("evOMSplValue") <> "" Then RegisterStartupScript("btnHidden", FnRtnColValue("evOMSplValue"))
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnGHUHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGHUHidden.ServerClick
        Try
            If HdnErrMsgvalue.Value = "1" Then
                ToolTxt.Value = "Z"
                PrevToolTxt.Value = "Z"
                FnChangeToPreTBAction()
            Else
                FnGHUToolBarAction(ToolTxt.Value.Trim, False)
            End If
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub BtnParent_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnParent.ServerClick
        Try
            ProcBtnUp()
            Session("BtnTriggered") = "BtnParent"
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub BtnClose_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.ServerClick
        Try
            ProcBtnClose()
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region

#Region "Toolbar Actions"

    'Approve, reject and confirm save the record; the screen then shows the middle tier's message for StrMsgAction.
    Private Sub ProcSaveAction(ByVal StrMsgAction As String)
        If FnSaveValues() <> "-1" Then
            FnShowMsgPage(ToolTxt.Value.Trim, False)
        Else
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            Me.ViewState("ClrKeyFlds") = True
            Me.ViewState("ClrNonKeyFlds") = True
            HdnErrMsgTxt.Value = "-1"
            FnShowMsgPage(StrMsgAction, True)
        End If
    End Sub

    Private Sub ProcApprovalAction()
        ProcSaveAction("AP")
    End Sub

    Private Sub ProcRejectAction()
        ProcSaveAction("R")
    End Sub

    Private Sub ProcConfirmAction()
        ProcSaveAction("CN")
    End Sub

    Private Sub ProcGetDraftAction()
        If FnGetDraftValues() <> "-1" Then
            FnShowMsgPage(ToolTxt.Value.Trim, False)
            Exit Sub
        End If
        FnRetriveFromDs()
        HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
        Me.ViewState("ClrKeyFlds") = False
        Me.ViewState("ClrNonKeyFlds") = False
        FnShowNonKeyFlds(True, True)
        FnEnableBtnCtls(True)
    End Sub

    Private Sub ProcGetUnauthorised()
        If FnGetUnauthorised() <> "-1" Then
            FnShowMsgPage(ToolTxt.Value.Trim, False)
            Exit Sub
        End If
        FnRetriveFromDs()
        HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
        Me.ViewState("ClrKeyFlds") = False
        Me.ViewState("ClrNonKeyFlds") = False
        FnShowNonKeyFlds(False, False)
        FnEnableKeyCtls(False)
        FnEnableSubKeyCtls(False)
        FnEnableBtnCtls(True)
        SetFocus("txtGetIt")
    End Sub

    Private Sub ProcExecuteAction()
        If FnExecuteValues() <> "-1" Then
            FnShowMsgPage(ToolTxt.Value.Trim, False)
        Else
            HdnErrMsgTxt.Value = "-1"
            FnShowMsgPage("E", True)
        End If
    End Sub

    'Print opens the report address the middle tier gives in TBLCONTROLDEF.URL.
    Private Sub ProcPrintAction()
        If FnPrintValues() <> "-1" Then
            FnShowMsgPage(ToolTxt.Value.Trim, False)
        Else
            RegisterStartupScript("OpenReport", "<script language='javascript'>window.open('" & Replace(HDN_URL.Value, "\", "\\") & "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')</script>")
            FnFocusToFirstCtl()
        End If
    End Sub

    Private Sub ProcDeleteAction()
        If FnDeleteValues() <> "-1" Then
            FnShowMsgPage(ToolTxt.Value.Trim, False)
        Else
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            HdnErrMsgTxt.Value = "-1"
            FnShowMsgPage("D", True)
        End If
    End Sub

    Private Sub ProcCancelAction()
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
        Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN") = Nothing
        Me.ViewState("OMTaskGroup") = Me.ViewState("DefaultOMTask")
        If Me.ViewState("OMTaskGroup") <> Nothing Then ProcRegStartOMTask(Me.ViewState("OMTaskGroup"), True)
        FnChangeColValues("evTaskName", "", False)
        FnClearCtls()
        FnClearDataset()
        FnClearKeyCtls()
        FnShowNonKeyFlds(False, True)
    End Sub

    Private Sub ProcClearAction()
        If Me.ViewState("ClrKeyFlds") = True Then
            FnClearKeyCtls()
            FnFocusToFirstKCtl()
        End If
        If Me.ViewState("ClrNonKeyFlds") = True Then
            FnClearCtls()
            FnFocusToFirstCtl()
        End If
        FnClearDataset()
    End Sub

    Private Sub ProcEditAction()
        If FnRetValues() <> "-1" Then
            FnShowMsgPage(ToolTxt.Value.Trim, False)
            Exit Sub
        End If
        FnRetriveFromDs()
        If FnRtnColValue("evRecModifiedStatus") = "Y" Then
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & "D|Y:" & HdnDynTlBrChange.Value
        Else
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
        End If
        Me.ViewState("ClrKeyFlds") = False
        Me.ViewState("ClrNonKeyFlds") = False
        FnShowNonKeyFlds(True, True)
        FnEnableBtnCtls(True)
    End Sub

    Private Sub ProcAddAction()
        If FnRetValues() <> "-1" Then
            FnShowMsgPage(ToolTxt.Value.Trim, False)
            Exit Sub
        End If
        FnClearCtls()
        FnRetriveFromDs()
        HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
        Me.ViewState("ClrKeyFlds") = False
        Me.ViewState("ClrNonKeyFlds") = True
        FnShowNonKeyFlds(True, True)
        FnEnableBtnCtls(True)
    End Sub

    'View: the record is fetched, kept in the session and shown by the view page (StrOpenPageName).
    Private Sub ProcMainPgOpenAction()
        Dim StrQuery As String = "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
        If FnRetValues() <> "-1" Then
            FnShowMsgPage(ToolTxt.Value.Trim, False)
            Me.ViewState("DoLdCMenu") = "N"
            Exit Sub
        End If
        AsgnEntColintoStorage()
        AsgnDsfldsintoSession()
        Me.ViewState("DoLdCMenu") = "Y"
        If IsChildPage Then StrQuery &= "&CHILD=YES"
        Response.Redirect(StrOpenPageName & StrQuery, False)
    End Sub

    Private Sub ProcViewPgOpenAction()
        ToolTxt.Value = "V"
        FnChangeToPreTBAction()
        FnRetriveFromDs()
        HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
        Me.ViewState("ClrKeyFlds") = False
        Me.ViewState("ClrNonKeyFlds") = False
        FnShowNonKeyFlds(True, False)
        FnEnableCtls(False)
        FnEnableSubCtls(False)
        FnEnableBtnCtls(True)
        SetFocus("txtGetIt")
    End Sub

    Private Sub FnChangeToPreTBAction()
        Dim StrScrType As String
        If Me.ViewState("ScrType") <> Nothing Then
            StrScrType = Me.ViewState("ScrType")
        ElseIf blnHasChildPage Then
            StrScrType = "Y"
        Else
            StrScrType = "N"
        End If
        HdnScrType.Value = Trim(StrScrType)
        RegisterStartupScript("ChangeToPreTBAction", "<SCRIPT language='javascript'>objTB.Build('" & Trim(StrScrType) & "');objTB.fnChangeTBBtn('" & Trim(StrScrType) & "');</SCRIPT>")
    End Sub

    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        If IsFromPB Then
            RegisterStartupScript("DefaultOMTask", "<SCRIPT language='javascript'>" & strTaskGroup & "</SCRIPT>")
        Else
            RegisterStartupScript("OMTask", "<SCRIPT language='javascript'>" & strTaskGroup & "</SCRIPT>")
        End If
    End Sub

    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        For Each drTask As DataRow In dsFlds.Tables("TBLOMTASK").Rows
            For Each dcTask As DataColumn In dsFlds.Tables("TBLOMTASK").Columns
                drTask(dcTask) = ""
            Next
        Next
    End Sub

    'The client runs the middle tier's task names (evTaskName, "|" between them) through FnExecuteTasks.
    Public Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Me.ViewState("ScrTaskName") = FnRtnColValue("evTaskName")
        If Me.ViewState("ScrTaskName") <> "" Then
            Dim StrScript As String = "<SCRIPT language='javascript'>"
            For Each StrTask As String In Split(Me.ViewState("ScrTaskName"), "|")
                StrScript &= "FnExecuteTasks('" & StrTask & "');"
            Next
            RegisterStartupScript(IIf(IsFromPB, "DefaultExecuteTask", "ExecuteTask"), StrScript & "</SCRIPT>")
            AsgnEntColintoStorage()
        End If
    End Function

#End Region

#Region "Calls to the Middle Tier"

    Public Function FnPageInitFuncs() As String
        FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
        Dim StrResult() As String = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
        objXmlMsg.FuncGetXMLString(StrResult(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
        FnExecuteTask()
        Return StrResult(0)
    End Function

    Public Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        FnAssignToDataset()
        FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
        Dim StrResult() As String = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride)
        objXmlMsg.FuncGetXMLString(StrResult(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
        FnExecuteTask()
        Return StrResult(0)
    End Function

    Public Function FnExecuteValues()
        Return FnSaveValues()
    End Function

    Public Function FnPrintValues()
        Return FnSaveValues()
    End Function

#End Region

#Region "Screen Data"

    'The fields of the screen: table and column of its data set and the control that shows it. The first
    'four are the key fields and their descriptions; the account's other fields follow them.
    Private Function FnAcctFlds() As Object(,)
        Const StrAcct As String = "SAM_tREFIAC"
        Return New Object(,) {
            {StrAcct, "DRefiID", DTXTRefiID}, {StrAcct, "RefiID", TXTRefiID}, {StrAcct, "DRefiAcNum", DTXTRefiAcNum},
            {StrAcct, "RefiAcNum", TXTRefiAcNum}, {StrAcct, "Borrw", TXTBorrw}, {StrAcct, "ClaimNo", TXTClaimNo},
            {StrAcct, "ClaimAmt", TXTClaimAmt}, {StrAcct, "DisbAmt", TXTDisbAmt}, {StrAcct, "Catg", TXTCatg},
            {StrAcct, "Tenr", TXTTenr}, {StrAcct, "IntrRt", TXTIntrRt}, {StrAcct, "IntrCalc", TXTIntrCalc},
            {StrAcct, "RefiOS", TXTRefiOS}, {StrAcct, "SecOS", TXTSecOS}, {StrAcct, "Narr", TXTNarr},
            {StrAcct, "DisbDt", TTDDisbDt}, {StrAcct, "StartDt", TTDStartDt}, {StrAcct, "MatDt", TTDMatDt},
            {StrAcct, "IntMode", CBOIntmode}, {StrAcct, "PrincRF", CBOPrinrepay}, {StrAcct, "IntrFreq", CBOIntFreq},
            {StrAcct, "IntPay", CBOIntPay}, {StrAcct, "IntCalc", CBOIntCalc}, {StrAcct, "ClaimBased", CBOClaimBased},
            {"TBLCONTROL", "OprBrID", HDNOprBrID}, {"TBLCONTROLDEF", "HDU_PK_ID", HDN_HDU_PK_ID},
            {"TBLCONTROLDEF", "URL", HDN_URL}, {"TBLCONTROLDEF", "DynTlBrChange", HdnDynTlBrChange},
            {"TBLOMTASK", "CTLID", Nothing}, {"TBLOMTASK", "ENABLE", Nothing}, {"TBLOMTASK", "VISIBLE", Nothing},
            {"TBLOMTASK", "READONLY", Nothing}, {"TBLOMTASK", "ROWHIDE", Nothing}, {"TBLOMTASK", "CLEARCTL", Nothing},
            {"TBLOMTASK", "FOCUSTOCTRL", Nothing}}
    End Function

    Public Function FnInitDataset()
        dsFlds = PageFields.FnNewDataset(FnAcctFlds())
    End Function

    Public Function FnAssignToDataset()
        PageFields.ProcToDataset(dsFlds, FnAcctFlds())
        ProcClearOMTaskDS(dsFlds)
    End Function

    Public Function FnRetriveFromDs()
        sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
        sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
        sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
        sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")
        PageFields.ProcFromDataset(dsFlds, FnAcctFlds())
        FnGetOMTaskGroup(dsFlds)
    End Function

    Public Function FnClearDataset()
        PageFields.ProcClearDataset(dsFlds, FnAcctFlds())
    End Function

    'Empties the account's fields (not the key) and the hidden record definitions.
    Public Function FnClearCtls()
        Dim Flds(,) As Object = FnAcctFlds()
        For IntFld As Integer = 4 To Flds.GetUpperBound(0)
            If Flds(IntFld, 2) IsNot Nothing AndAlso Flds(IntFld, 0) <> "TBLCONTROL" Then PageFields.ProcSetCtlValue(Flds(IntFld, 2), "")
        Next
    End Function

    Public Function FnClearKeyCtls()
        DTXTRefiID.Text = ""
        TXTRefiID.Text = ""
        DTXTRefiAcNum.Text = ""
        TXTRefiAcNum.Text = ""
    End Function

#End Region

#Region "Enable and Focus"

    Public Function FnEnableCtls(ByVal Enabled As Boolean)
        Dim Flds(,) As Object = FnAcctFlds()
        For IntFld As Integer = 4 To Flds.GetUpperBound(0)
            If Flds(IntFld, 0) = "SAM_tREFIAC" Then Flds(IntFld, 2).Enabled = Enabled
        Next
    End Function

    Public Function FnEnableSubCtls(ByVal Enabled As Boolean)
    End Function

    Public Function FnEnableKeyCtls(ByVal Enabled As Boolean)
        TXTRefiID.Enabled = Enabled
        TXTRefiAcNum.Enabled = Enabled
    End Function

    Public Function FnEnableSubKeyCtls(ByVal Enabled As Boolean)
        TTFTXTRefiID.Disabled = Not Enabled
        TTFTXTRefiAcNum.Disabled = Not Enabled
    End Function

    Public Function FnEnableBtnCtls(ByVal Enabled As Boolean)
    End Function

    Public Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True)
        FnEnableCtls(ShwNonKeyflds)
        FnEnableSubCtls(ShwNonKeyflds)
        FnEnableKeyCtls(Not ShwNonKeyflds)
        FnEnableSubKeyCtls(Not ShwNonKeyflds)
        If IsSetFocus Then
            If ShwNonKeyflds Then
                FnFocusToFirstCtl()
            Else
                FnFocusToFirstKCtl()
            End If
        End If
    End Function

    Public Function FnFocusToFirstCtl()
        SetFocus("TXTBorrw")
    End Function

    Public Function FnFocusToFirstKCtl()
        SetFocus("TXTRefiID")
    End Function

#End Region

#Region "Captions"

    Public Function FnXMLforCaption() As String
        Return "<DETAIL>" &
            "<Table><PageCtlName>PGCaption</PageCtlName><PageCtlCaption>Refinance Claim Account Creation</PageCtlCaption></Table>" &
            "<Table><PageCtlName>RefiID</PageCtlName><PageCtlCaption>Refinance ID</PageCtlCaption></Table>" &
            "<Table><PageCtlName>RefiAcNum</PageCtlName><PageCtlCaption>Refinance Account Number</PageCtlCaption></Table>" &
            "</DETAIL>"
    End Function

    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)
        Dim ModuleID As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
        LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "Refinance Claim Account Creation", "PGCaption", objTdll.FNReadResource(ModuleID & "_PGCaption", strlang, "CAPTION"))
        LTXTRefiID.Text = FnAsgnCaptn(xmlDoc, "Refinance ID", "RefiID", objTdll.FNReadResource(ModuleID & "_RefiID", strlang, "CAPTION"))
        LTXTRefiAcNum.Text = FnAsgnCaptn(xmlDoc, "Refinance Account Number", "RefiAcNum", objTdll.FNReadResource(ModuleID & "_RefiAcNum", strlang, "CAPTION"))
        LTXTBorrw.Text = FnAsgnCaptn(xmlDoc, "Borrower Number", "Borrw", objTdll.FNReadResource(ModuleID & "_Borrw", strlang, "CAPTION"))
        LTXTClaimNo.Text = FnAsgnCaptn(xmlDoc, "Claim Number", "ClaimNo", objTdll.FNReadResource(ModuleID & "_ClaimNo", strlang, "CAPTION"))
        LTXTClaimAmt.Text = FnAsgnCaptn(xmlDoc, "Claim Amount", "ClaimAmt", objTdll.FNReadResource(ModuleID & "_ClaimAmt", strlang, "CAPTION"))
        LTXTDisbAmt.Text = FnAsgnCaptn(xmlDoc, "Availed Amount", "DisbAmt", objTdll.FNReadResource(ModuleID & "_DisbAmt", strlang, "CAPTION"))
        LTXTCatg.Text = FnAsgnCaptn(xmlDoc, "Category", "Catg", objTdll.FNReadResource(ModuleID & "_Catg", strlang, "CAPTION"))
        LTXTTenr.Text = FnAsgnCaptn(xmlDoc, "Tenure in Months", "Tenr", objTdll.FNReadResource(ModuleID & "_Tenr", strlang, "CAPTION"))
        LTXTIntrRt.Text = FnAsgnCaptn(xmlDoc, "Interest Rate", "IntrRt", objTdll.FNReadResource(ModuleID & "_IntrRt", strlang, "CAPTION"))
        LTXTIntrCalc.Text = FnAsgnCaptn(xmlDoc, "Total Outstanding", "IntrCalc", objTdll.FNReadResource(ModuleID & "_IntrCalc", strlang, "CAPTION"))
        LTXTRefiOS.Text = FnAsgnCaptn(xmlDoc, "Refinance Outstanding", "RefiOS", objTdll.FNReadResource(ModuleID & "_RefiOS", strlang, "CAPTION"))
        LTXTSecOS.Text = FnAsgnCaptn(xmlDoc, "Security Outstanding", "SecOS", objTdll.FNReadResource(ModuleID & "_SecOS", strlang, "CAPTION"))
        LTXTNarr.Text = FnAsgnCaptn(xmlDoc, "Narration", "Narr", objTdll.FNReadResource(ModuleID & "_Narr", strlang, "CAPTION"))
        LCBOPrinrepay.Text = FnAsgnCaptn(xmlDoc, "Principal Repay Frequency", "PrincRF", objTdll.FNReadResource(ModuleID & "_PrincRF", strlang, "CAPTION"))
    End Sub

#End Region

End Class
