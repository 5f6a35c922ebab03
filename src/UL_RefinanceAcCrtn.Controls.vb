Partial Public Class UL_RefinanceAcCrtn
    Inherits System.Web.UI.Page

#Region "Page Events"

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Init
        Try
            InitializeComponent()
        Catch Ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(Ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Ex)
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
                FnFillcombo(CBOIntFreq, "IntMode")
                FnFillcombo(CBOIntPay, "IntMode")
                FnFillcombo(CBOIntCalc, "IntMode")
                FnFillcombo(CBOIntmode, "IntMode")
                FnFillcombo(CBOPrinrepay, "IntMode")
                If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then ProcViewPgOpenAction()
                If Session("BtnTriggered") = "btnGetIt" Then
                    Session.Remove("BtnTriggered")
                    FnGetItAction()
                End If
                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    If IsChildPage Then
                        BtnParent.Visible = True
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
        Catch Ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(Ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Ex)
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
        Catch Ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(Ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnToolHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick
        Try
            FnToolbarActions(ToolTxt.Value.Trim, False)
        Catch Ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(Ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHidden.ServerClick
        Try
            If FnUIEventRtnFuncs("btnHidden", "ServerClick") <> "-1" Then
                Me.ViewState("IsFromEvent") = "True#btnHidden"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            FnRetriveFromDs()
            If FnRtnColValue("evOMSplValue") <> "" Then RegisterStartupScript("btnHidden", FnRtnColValue("evOMSplValue"))
        Catch Ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(Ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Ex)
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
        Catch Ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(Ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region

#Region "Page Level Functions"

    Public Function FnChkDBNull(ByVal strValue, ByVal StrType)
        Select Case UCase(Trim(StrType))
            Case "STRING"
                If IsDBNull(strValue) Then strValue = ""
            Case "INT16", "INT32", "INT64", "DOUBLE"
                If IsDBNull(strValue) Then strValue = 0
        End Select
        strValue = Replace(Replace(CStr(strValue), vbCr, ""), vbLf, "")
        FnChkDBNull = Trim(CStr(strValue))
    End Function

    Private Function FnVerifyChildPage()
        If Request.QueryString("CHILD") = "YES" Then
            IsChildPage = True
        Else
            IsChildPage = False
        End If
        Me.ViewState("IsChildPage") = IsChildPage
    End Function

    'The screen opened through Get It, or from a child's toolbar, runs the action left for it in the session.
    Private Function FnGetItAction()
        Dim StrScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
        If Not Session(StrScrId + "PrntTlBarAXN") Is Nothing AndAlso Not Session(StrScrId + "CALLED") Is Nothing Then
            FnChangeColValues("evOprtnTag", Session(StrScrId + "PrntTlBarAXN"), False)
            ProcRetKeyFldValFrmSes(Session(StrScrId + "CALLED"))
        End If
    End Function

    'Positions 4 and 5 of the keywords are the key fields, position 2 the toolbar action.
    Public Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)
        Dim StrKeyWords() As String = Split(KeyWords, StrSeperator)
        If StrKeyWords.Length > 4 Then TXTRefiID.Text = StrKeyWords(4)
        If StrKeyWords.Length > 5 Then TXTRefiAcNum.Text = StrKeyWords(5)
        If StrKeyWords.Length > 2 AndAlso StrKeyWords(2) <> "" Then
            ToolTxt.Value = StrKeyWords(2)
            FnToolbarActions(ToolTxt.Value, True)
        Else
            ToolTxt.Value = "Z"
        End If
    End Function

    Private Function FnAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String
        If ResValue <> "" Then
            Dim XNode As XmlNode = xmlDoc.SelectSingleNode("DETAIL/Table[PageCtlName='" & StrName & "']/PageCtlCaption")
            If XNode IsNot Nothing Then
                XNode.InnerText = ResValue
                Return ResValue
            End If
        End If
        Return strCaptn
    End Function

    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        Dim DynTlBar() As String
        If Not IsFrmErrMsg Then
            If HdnDynTlBrChange.Value <> "" Then
                DynTlBar = Split(HdnDynTlBrChange.Value, "#")
                If DynTlBar(0) <> ToolTxt.Value Then
                    Me.ViewState("DynTlBar") = HdnDynTlBrChange.Value
                    HdnDynTlBrChange.Value = ""
                End If
            End If
        ElseIf Me.ViewState("DynTlBar") <> "" Then
            DynTlBar = Split(Me.ViewState("DynTlBar"), "#")
            If DynTlBar(0) = ToolTxt.Value Then
                HdnDynTlBrChange.Value = Me.ViewState("DynTlBar")
                Me.ViewState("DynTlBar") = ""
            End If
        End If
    End Function

    'Fills a list from the list items of the purpose, keeping the choice made before.
    Private Function FnFillcombo(ByVal ctrlName As DropDownList, ByVal strPurpose As String)
        Dim dsResult As DataSet
        Dim strValue As String = ctrlName.SelectedValue
        FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
        dsResult = objTdll.FnXMLToDS(objOMan.FnRtnListItem(strPurpose, objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)), "")
        ctrlName.Items.Clear()
        ctrlName.Items.Add(New ListItem("<Select>", ""))
        If dsResult.Tables.Count > 0 Then
            For Each drItem As DataRow In dsResult.Tables(0).Rows
                ctrlName.Items.Add(New ListItem(drItem(0), drItem(dsResult.Tables(0).Columns.Count - 1)))
            Next
        End If
        PageFields.ProcSetCtlValue(ctrlName, strValue)
    End Function

#End Region

#Region "Calls to the Middle Tier"

    'The screen's values go to the middle tier through FnOMCall and its reply comes back into the screen's data.
    Private Function FnCallOM(ByVal FnOMCall As Func(Of String, Object, String())) As String
        Dim StrResult() As String
        FnAssignToDataset()
        FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
        StrResult = FnOMCall(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
        objXmlMsg.FuncGetXMLString(StrResult(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
        FnExecuteTask(False)
        Return StrResult(0)
    End Function

    Public Function FnSaveValues()
        Return FnCallOM(AddressOf objOMan.FnSetToDB)
    End Function

    Public Function FnRetValues() As String
        Return FnCallOM(AddressOf objOMan.FnFetchFrmDB)
    End Function

    Public Function FnGetUnauthorised() As String
        Return FnCallOM(AddressOf objOMan.FnFetchFrmDB)
    End Function

    Public Function FnGetHistoryValues() As String
        Return FnCallOM(AddressOf objOMan.FnFetchFrmDB)
    End Function

    Public Function FnGetDraftValues() As String
        Return FnCallOM(AddressOf objOMan.FnFetchFrmDB)
    End Function

    Public Function FnDeleteValues() As String
        Return FnCallOM(AddressOf objOMan.FnDeleteFrmDB)
    End Function

    Public Function FnExecuteValues()
        Return FnCallOM(AddressOf objOMan.FnSetToDB)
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
            {StrAcct, "EMIAmt", TXTEMIAmt}, {StrAcct, "RefiOS", TXTRefiOS}, {StrAcct, "SecOS", TXTSecOS},
            {StrAcct, "Narr", TXTNarr}, {StrAcct, "DisbDt", TTDDisbDt}, {StrAcct, "StartDt", TTDStartDt},
            {StrAcct, "Intstdt", TTDIntstdt}, {StrAcct, "MatDt", TTDMatDt}, {StrAcct, "IntMode", CBOIntmode},
            {StrAcct, "PrincRF", CBOPrinrepay}, {StrAcct, "IntrFreq", CBOIntFreq}, {StrAcct, "IntPay", CBOIntPay},
            {StrAcct, "IntCalc", CBOIntCalc}, {"TBLCONTROL", "OprBrID", HDNOprBrID},
            {"TBLCONTROLDEF", "HDU_PK_ID", HDN_HDU_PK_ID}, {"TBLCONTROLDEF", "URL", HDN_URL},
            {"TBLCONTROLDEF", "DynTlBrChange", HdnDynTlBrChange}, {"TBLOMTASK", "CTLID", Nothing},
            {"TBLOMTASK", "ENABLE", Nothing}, {"TBLOMTASK", "VISIBLE", Nothing}, {"TBLOMTASK", "READONLY", Nothing},
            {"TBLOMTASK", "ROWHIDE", Nothing}, {"TBLOMTASK", "CLEARCTL", Nothing}, {"TBLOMTASK", "FOCUSTOCTRL", Nothing}}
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

    Public Function FnClearParentFrmCtls()
    End Function

    Public Function FnClearParentFrmKeyCtls()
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

End Class
