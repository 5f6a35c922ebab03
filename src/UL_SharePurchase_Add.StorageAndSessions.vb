Partial Public Class UL_SharePurchase_Add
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

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            If Session("evUsrId") = "" Then
                RegisterStartupScript("Login", "<SCRIPT language='javascript'>FnLinkUp('/UI_login.aspx')</SCRIPT>")
                blnSkipPostBackEvents = True
                Exit Sub
            End If

            If Not IsPostBack Then
                FnVerifyChildPage()
                FnInitScrSessions()
            Else
                IsChildPage = ViewState("IsChildPage")
            End If
            Session("UNQID") = Session.SessionID

            Dim StrChkMenuErr() As String = objSecurity.FuncisMnuValid(Session("UNQID"), Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), FnDateTimeStamp(Global_asax.DateFormat), Session("evBrId"), Session("evJobRole"), StrErrMsg)
            If StrChkMenuErr(0) <> "-1" Then
                If ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    Exit Sub
                End If
                ViewState("IsFromPostBack") = "True"
                StrRtnErrMsg = StrChkMenuErr(1)
                FnShowMsgPage("PB", False)
                blnSkipPostBackEvents = True
                Exit Sub
            End If

            If Session("evScrType") <> Nothing And Not Trim(Session("evScrType")) = "" Then
                ViewState("ScrType") = Trim(Session("evScrType"))
                Session("evScrType") = ""
                HdnScrType.Value = Trim(ViewState("ScrType"))
            End If

            GetEntColFrmStorage()
            ProcRefreshSessions()

            If Not IsPostBack Then
                If Not IsChildPage Then BtnParent.Visible = False
                BtnClose.Visible = False
                If Not Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    FnInitDataset()
                    procInitEntVar()
                Else
                    GetDsfldsFrmSession()
                End If
                ProcAsgnEntValues()
                StrXmlCaption = FnXMLforCaption()
                Dim docCaption As New XmlDocument
                docCaption.LoadXml(StrXmlCaption)
                ProcAsgnValToCaptn(docCaption)
                StrXmlCaption = docCaption.InnerXml
                objOMan.ScrXmlCaption = StrXmlCaption
                ViewState("StrXmlCaption") = StrXmlCaption
                StrDetXmlSchema = dsFlds.GetXmlSchema
                objOMan.ScrXmlSchema = StrDetXmlSchema
                ViewState("StrDetXmlSchema") = StrDetXmlSchema
                objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "PageLoad")

                FnFillcombo(CBOCyID, "CY")
                TTBShrPurchase.Language = Session("evUsrBrwLang")

                If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then ProcViewPgOpenAction()
                If Session("BtnTriggered") IsNot Nothing Then
                    If Session("BtnTriggered") = "btnGetIt" Then
                        Session.Remove("BtnTriggered")
                        FnGetItAction()
                    ElseIf Session("BtnTriggered") = "BtnParent" Or Session("BtnTriggered") = "BtnUp" Then
                        Session.Remove("BtnTriggered")
                        Session.Remove("PrntIDs")
                        Dim StrPrntAction As String = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN")
                        If StrPrntAction = "" Then Exit Sub
                        FnChangeColValues("evOprtnTag", StrPrntAction, False)
                        GetEntColFrmStorage()
                        GetDsfldsFrmSession()
                        Session("Dsflds") = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "Dsflds")
                        FnExecuteTask(False)
                        FnRetriveFromDs()
                        ToolTxt.Value = StrPrntAction
                        FnToolbarActions(ToolTxt.Value, True)
                        dsFlds = CType(Session("Dsflds"), DataSet)
                        Session.Remove("Dsflds")
                        FnRetriveFromDs()
                    End If
                End If
                If Not Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    If IsChildPage Then
                        BtnParent.Visible = True
                    Else
                        BtnClose.Visible = True
                        If ToolTxt.Value = "Z" Or ToolTxt.Value = "" Then
                            ProcCancelAction()
                        End If
                    End If
                    If FnPageInitFuncs() <> "-1" Then
                        ViewState("IsFromPostBack") = "True"
                        FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
                        Exit Sub
                    End If
                    FnRetriveFromDs()
                    HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                    ViewState("DefaultOMTask") = ViewState("OMTaskGroup")
                End If
            Else
                FnLoadBsnsOptns()
                StrDetXmlSchema = ViewState("StrDetXmlSchema")
                StrXmlCaption = ViewState("StrXmlCaption")
                objOMan.ScrXmlCaption = StrXmlCaption
                objOMan.ScrXmlSchema = StrDetXmlSchema
                GetEntColFrmStorage()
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

    Private Sub Page_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreRender
        Try
            Dim StrPgIndx As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not IsPostBack Then
                If Session(StrPgIndx & "PrntTlBarAXN") IsNot Nothing Then Session.Remove(StrPgIndx & "PrntTlBarAXN")
                If Session(StrPgIndx & "CALLED") IsNot Nothing Then Session.Remove(StrPgIndx & "CALLED")
            End If
            If Not IsStartupScriptRegistered("ExecuteTask") Then
                FnExecuteTask(True)
            End If
            If ViewState("OMTaskGroup") <> Nothing Then
                ProcRegStartOMTask(ViewState("OMTaskGroup"), False)
            End If
            RegisterStartupScript("OnProcessEnd", "<script language=JavaScript>fnOnProcessEnd();</script>")
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Unload
        Try
            ActionTag = Nothing
            objErr = Nothing
            objTdll = Nothing
            objUIFunctions = Nothing
            StrSeperator = Nothing
            strlang = Nothing
            dsXML = Nothing
            StrErrMsg = Nothing
            blnAllowOverride = Nothing
            StrRtnErrMsg = Nothing
            StrXmlCaption = Nothing
            StrDetXmlSchema = Nothing
            dsFlds = Nothing
            objAudTrl = Nothing
            objSecurity = Nothing
            ObjWELNONO = Nothing
            objXmlMsg = Nothing
            ObjOmMgr = Nothing
            ColnEntVar = Nothing
            objOMan = Nothing
            IsChildPage = Nothing
            blnHasChildPage = Nothing
            StrOpenPageName = Nothing
            StrAddPageName = Nothing
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnToolHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick
        Try
            FnToolbarActions(ToolTxt.Value.Trim, False)
            FnCallAppropriation()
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
                FnCallAppropriation()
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

    Private Sub btnGetIt_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetIt.ServerClick
        Try
            FnGetIt()
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub IMGImage_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles IMGImage.ServerClick
        Try
            Session("Img_Purpose") = "A"
            Session("Img_BrID") = TXTBrID.Text
            Session("Img_PrdID") = HDNPrdID.Value
            Session("Img_AcctID") = TXTAcctID.Text
            Session("Img_CusID") = HDNCusID.Value
            RegisterStartupScript("Image", "<script language='javascript'>var objAdd=new Object();objAdd=window.open(""/Includes/UL_ImageDetl_Add.aspx"",'Image','height=450,fullscreen=no,width=550,status=yes,toolbar=no,menubar=no,left=50,top=25,resizable=no,location=no');</script>")
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub TXTAcctID_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXTAcctID.TextChanged
        Try
            TXTAcctID.Attributes.Add("OnTextChanged", "fnOnProcessStart();")
            If FnUIEventRtnFuncs("TXTAcctID", "TextChanged") <> "-1" Then
                ViewState("IsFromEvent") = "True#TXTAcctID"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            End If
            FnRetriveFromDs()
            FnAssgnSessValFrmOM()
            If FnRtnColValue("evOMSplValue") <> "" Then
                RegisterStartupScript("TXTAcctID", FnRtnColValue("evOMSplValue"))
            End If
            FnCallAppropriation()
            SetFocus("TXTAcctID")
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region

#Region "Page Functions"

    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
        Try
            Dim blnProcess As Boolean = False
            Dim pstrBtnAction As String = HdnErrMsgvalue.Value
            Dim blnIsOverride As Boolean = pstrBtnAction = "Y" And FnIsMsgTypeExist(ViewState("StrRtnErrMsg"), UCase("BRExceptions"))
            If blnIsOverride = True Then
                blnAllowOverride = True
                FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                FnToolbarActions(ToolTxt.Value.Trim(), True)
                HdnErrMsgvalue.Value = ""
                Exit Sub
            End If

            If ViewState("IsFromPostBack") = "True" Then
                ProcBtnUp()
                If IsChildPage = True Then Session("BtnTriggered") = "BtnUp"
                ViewState("IsFromPostBack") = "False"
                Dim StrScrId As String
                StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
                Session(StrScrId + "EntColl") = Nothing
                Session(StrScrId + "Dsflds") = Nothing
                Exit Sub
            End If

            If Not IsNothing(ViewState("IsFromEvent")) Then
                Dim strValue() As String = ViewState("IsFromEvent").Split("#")
                Select Case strValue.Length
                    Case 0
                        ViewState("IsFromEvent") = "False"
                    Case 1
                        ViewState("IsFromEvent") = strValue(0)
                    Case 2
                        ViewState("IsFromEvent") = strValue(0)
                        SetFocus(strValue(1))
                End Select
            End If

            If ViewState("IsFromEvent") <> "True" Then
                If ToolTxt.Value = "C" Then
                    If FnIsMsgTypeExist(ViewState("StrRtnErrMsg"), UCase("Process")) Then
                        If pstrBtnAction = "N" Then
                            blnProcess = True
                        ElseIf blnHasChildPage Then
                            ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag")
                            ViewState("PreTBAction") = "M"
                        End If
                    End If
                End If
                FnRetriveFromDs()
                If blnProcess Then
                    ViewState("PreTBAction") = "Z"
                    ProcCancelAction()
                ElseIf StrScrType = "V" And ViewState("PreTBAction") = "V" Then
                    ViewState("PreTBAction") = "Z"
                    FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                    FnToolbarActions(ViewState("PreTBAction"), True)
                End If
                FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                ToolTxt.Value = ViewState("PreTBAction")
                FnRecModifyStatus(True)
                FnChangeToPreTBAction()
            Else
                ViewState("IsFromEvent") = "False"
            End If

        Catch exp As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(exp)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, exp)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub procInitEntVar()
        Try
            ReDim ColnEntVar(23)

            ColnEntVar(0) = New Collection
            ColnEntVar(0).Add(Session("evUsrId"), "INNERTEXT")
            ColnEntVar(0).Add("evUsrId", "NAME")

            ColnEntVar(1) = New Collection
            ColnEntVar(1).Add(Session("evJobRole"), "INNERTEXT")
            ColnEntVar(1).Add("evJobRole", "NAME")

            ColnEntVar(2) = New Collection
            ColnEntVar(2).Add(Session("evLogDt"), "INNERTEXT")
            ColnEntVar(2).Add("evLogDt", "NAME")

            ColnEntVar(3) = New Collection
            ColnEntVar(3).Add(Session("evLogTime"), "INNERTEXT")
            ColnEntVar(3).Add("evLogTime", "NAME")

            ColnEntVar(4) = New Collection
            ColnEntVar(4).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), "INNERTEXT")
            ColnEntVar(4).Add("evMnuId", "NAME")

            ColnEntVar(5) = New Collection
            ColnEntVar(5).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), "INNERTEXT")
            ColnEntVar(5).Add("evScrId", "NAME")

            ColnEntVar(6) = New Collection
            ColnEntVar(6).Add("Z", "INNERTEXT")
            ColnEntVar(6).Add("evOprtnTag", "NAME")

            ColnEntVar(7) = New Collection
            ColnEntVar(7).Add("", "INNERTEXT")
            ColnEntVar(7).Add("evRecStatus", "NAME")

            ColnEntVar(8) = New Collection
            ColnEntVar(8).Add("", "INNERTEXT")
            ColnEntVar(8).Add("evTaskName", "NAME")

            ColnEntVar(9) = New Collection
            ColnEntVar(9).Add(Session("evBrId"), "INNERTEXT")
            ColnEntVar(9).Add("evBrId", "NAME")

            ColnEntVar(10) = New Collection
            ColnEntVar(10).Add(Session("evBrName"), "INNERTEXT")
            ColnEntVar(10).Add("evBrName", "NAME")

            ColnEntVar(11) = New Collection
            ColnEntVar(11).Add(Session("evBusnsDt"), "INNERTEXT")
            ColnEntVar(11).Add("evBusnsDt", "NAME")

            ColnEntVar(12) = New Collection
            ColnEntVar(12).Add(Session("evBrCyId"), "INNERTEXT")
            ColnEntVar(12).Add("evBrCyId", "NAME")

            ColnEntVar(13) = New Collection
            ColnEntVar(13).Add(Session("evBrDefLangId"), "INNERTEXT")
            ColnEntVar(13).Add("evBrDefLangId", "NAME")

            ColnEntVar(14) = New Collection
            ColnEntVar(14).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 4), "INNERTEXT")
            ColnEntVar(14).Add("evAccessRights", "NAME")

            ColnEntVar(15) = New Collection
            ColnEntVar(15).Add(Session("evDateTime"), "INNERTEXT")
            ColnEntVar(15).Add("evDateTime", "NAME")

            ColnEntVar(16) = New Collection
            ColnEntVar(16).Add(Session("evUsrBrwLang"), "INNERTEXT")
            ColnEntVar(16).Add("evUsrBrwLang", "NAME")
            ColnEntVar(17) = New Collection
            ColnEntVar(17).Add(Session.SessionID, "INNERTEXT")
            ColnEntVar(17).Add("evGenUniqueID", "NAME")

            ColnEntVar(18) = New Collection
            ColnEntVar(18).Add("", "INNERTEXT")
            ColnEntVar(18).Add("evOMSplValue", "NAME")

            ColnEntVar(19) = New Collection
            ColnEntVar(19).Add("", "INNERTEXT")
            ColnEntVar(19).Add("evOMSessionValue", "NAME")

            ColnEntVar(20) = New Collection
            ColnEntVar(20).Add(Session("evCmpName"), "INNERTEXT")
            ColnEntVar(20).Add("evCmpName", "NAME")

            ColnEntVar(21) = New Collection
            ColnEntVar(21).Add("", "INNERTEXT")
            ColnEntVar(21).Add("evRecModifiedStatus", "NAME")

            ColnEntVar(22) = New Collection
            ColnEntVar(22).Add("", "INNERTEXT")
            ColnEntVar(22).Add("evModifiedBy", "NAME")

            ColnEntVar(23) = New Collection
            ColnEntVar(23).Add("", "INNERTEXT")
            ColnEntVar(23).Add("evModifiedDate", "NAME")

        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcBtnUp()
        Try
            Const C_LINKREQDTLS As Integer = 0
            Const C_LINKDESC As Integer = 4
            Dim strNavigateUrl, strUpLink, strMnuType, Script, strHdnvalue As String
            Dim DrwLinkDtls As DataRow
            Dim dsLinkTree As New DataSet
            dsLinkTree = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            If dsLinkTree.Tables.Count > 0 Then

                DrwLinkDtls = dsLinkTree.Tables(C_LINKREQDTLS).Rows(0)

                strHdnvalue = HdnPageQryStrVal.Value

                HdnPageQryStrVal.Value = FnChkDBNull(DrwLinkDtls.Item("MId").Trim, "String") + "|"

                HdnPageQryStrVal.Value += FnChkDBNull(DrwLinkDtls.Item("ScrId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(DrwLinkDtls.Item("MenuPath").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(DrwLinkDtls.Item("AccessRights").Trim, "String")
                strNavigateUrl = FnChkDBNull(DrwLinkDtls.Item("link").Trim, "String")
                strMnuType = FnChkDBNull(DrwLinkDtls.Item("MnuType").Trim, "String")
                If strMnuType = "M" Then
                    strUpLink = strNavigateUrl
                Else
                    strUpLink = strNavigateUrl + "?ACR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, C_LINKDESC) + "&MID=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) + "&SCR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "&MPT=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)

                End If
                HdnPageQryStrVal.Value = strHdnvalue
                DrwLinkDtls = Nothing

                Script = "<SCRIPT language='javascript'>FnLinkUp('" + strUpLink + "')</SCRIPT>"
                RegisterStartupScript("UpMenu", Script)

            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcBtnClose()
        Try
            Dim dsMenuDetl As New DataSet
            Dim strFnCall As String
            Dim strLink As String
            Dim strHdnValue As String
            Dim strLnkPth As String

            dsMenuDetl = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString(), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))

            If dsMenuDetl.Tables.Count > 0 Then
                Dim dRow As DataRow
                dRow = dsMenuDetl.Tables(0).Rows(0)
                strHdnValue = HdnPageQryStrVal.Value

                HdnPageQryStrVal.Value = FnChkDBNull(dRow("MId").Trim(), "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dRow("ScrId").Trim(), "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dRow("MenuPath").Trim(), "String") + "|"

                HdnPageQryStrVal.Value += FnChkDBNull(dRow("AccessRights").Trim(), "String")

                strLink = FnChkDBNull(dRow("link").Trim(), "String")
                Dim strMnuType As String = FnChkDBNull(dRow("MnuType").Trim(), "String")

                If strMnuType = "M" Then
                    strLnkPth = strLink
                Else
                    strLnkPth = strLink + "?ACR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) + "&MID=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) + "&SCR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "&MPT=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If

                HdnPageQryStrVal.Value = strHdnValue
                dRow = Nothing

                strFnCall = "<SCRIPT language='javascript'>FnLinkUp('" & strLnkPth & "')</SCRIPT>"
                RegisterStartupScript("CloseMenu", strFnCall)

            End If

        Catch

            Throw

        End Try
    End Sub

    Private Sub AsgnEntColintoStorage()
        Try
            Dim strEntCol As String
            strEntCol = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(strEntCol & "EntColl") Is Nothing Then
                Session.Add(strEntCol & "EntColl", ColnEntVar)
            Else
                Session(strEntCol & "EntColl") = ColnEntVar
            End If

        Catch

            Throw

        End Try
    End Sub

    Private Sub GetEntColFrmStorage()
        Try
            Dim strEntCol As String
            strEntCol = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not (Session(strEntCol & "EntColl") Is Nothing) Then
                ColnEntVar = Session(strEntCol & "EntColl")
            Else
                procInitEntVar()
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub AsgnDsfldsintoSession()
        Try
            Dim strDsfldsCol As String
            strDsfldsCol = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(strDsfldsCol & "Dsflds") Is Nothing Then
                Session.Add(strDsfldsCol & "Dsflds", dsFlds)
            Else
                Session(strDsfldsCol & "Dsflds") = dsFlds
            End If
        Catch

            Throw

        End Try
    End Sub

    Private Sub GetDsfldsFrmSession()
        Try
            Dim strDsfldsCol As String
            strDsfldsCol = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not (Session(strDsfldsCol & "Dsflds") Is Nothing) Then
                dsFlds = Session(strDsfldsCol & "Dsflds")
            End If
        Catch

            Throw

        End Try
    End Sub

    Private Sub ProcRefreshSessions()
        Try

            If Not IsNothing(Session("evUsrBrwLang")) Then
                strlang = Session("evUsrBrwLang")
            Else
                strlang = Session("evBrDefLangId")

            End If

            tdBusDt.InnerText = Session("evBusnsDt")
            sbDatePnl.InnerText = Now.Date

            FnRecModifyStatus(False)

            StrScrType = Request.QueryString("SCRTYP")

        Catch

            Throw

        End Try
    End Sub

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

    Private Sub ProcDraftAction()

        Try
            Dim intStatus As Object
            intStatus = FnSaveValues()

            If intStatus <> "-1" Then
                FnShowMsgPage(Me.ToolTxt.Value.Trim(), False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value

                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True

                HdnErrMsgTxt.Value = "-1"

                FnShowMsgPage("F", True)
            End If
        Catch

            Throw

        End Try

    End Sub

    Private Sub ProcGetHistoryAction()
        Try
            Dim retVal As Object
            retVal = FnGetHistoryValues()

            If retVal <> "-1" Then
                FnShowMsgPage(Me.ToolTxt.Value.Trim(), False)
            Else
                FnRetriveFromDs()

                HdnDynTlBrChange.Value = Me.ToolTxt.Value + "#" + HdnDynTlBrChange.Value

                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False

                FnShowNonKeyFlds(False, True)

                FnEnableBtnCtls(True)

                Me.SetFocus("txtGetIt")

            End If

        Catch

            Throw

        End Try
    End Sub

    Private Sub ProcGetDraftAction()
        Try
            Dim retVal As Object
            retVal = FnGetDraftValues()
            If retVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                FnRetriveFromDs()

                HdnDynTlBrChange.Value = Me.ToolTxt.Value + "#" + HdnDynTlBrChange.Value

                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False

                FnShowNonKeyFlds(True, True)

                FnEnableBtnCtls(True)

            End If
        Catch

            Throw

        End Try
    End Sub

    Private Sub ProcGetUnauthorised()
        Try
            Dim retValue As Object
            retValue = FnGetUnauthorised()
            If retValue <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else

                FnRetriveFromDs()

                HdnDynTlBrChange.Value = Me.ToolTxt.Value + "#" + HdnDynTlBrChange.Value

                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False

                FnShowNonKeyFlds(False, False)

                FnEnableKeyCtls(False)
                FnEnableSubKeyCtls(False)

                FnEnableBtnCtls(True)

                Me.SetFocus("txtGetIt")
            End If

        Catch

            Throw

        End Try

    End Sub

    Private Function FnInitScrSessions()
        Try
            Dim StrHdn As String = HdnPageQryStrVal.Value
            If Request.QueryString.Item("MID") <> "" Then
                HdnPageQryStrVal.Value = Request.QueryString.Item("MID") + "|"
            Else
                HdnPageQryStrVal.Value = FnRetPageHdnVal(StrHdn, 1) + "|"
            End If
            If Request.QueryString.Item("SCR") <> "" Then
                HdnPageQryStrVal.Value += Request.QueryString.Item("SCR") + "|"
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(StrHdn, 2) + "|"
            End If
            If Request.QueryString.Item("MPT") <> "" Then
                HdnPageQryStrVal.Value += Request.QueryString.Item("MPT") + "|"
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(StrHdn, 3) + "|"
            End If
            If Request.QueryString.Item("ACR") <> "" Then
                HdnPageQryStrVal.Value += Request.QueryString.Item("ACR")
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(StrHdn, 4)
            End If
            If FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) <> "" Then
                HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnRtnBlnValue(ByVal Ctrl) As String
        Try
            If Ctrl.Checked = True Then
                Return "Y"
            Else
                Return "N"
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnSetBlnValue(ByRef Ctrl As Object, ByVal CtrlValue As String)
        Try
            If CtrlValue = "Y" Then
                Ctrl.Checked = True
            Else
                Ctrl.Checked = False
            End If
        Catch
            Throw
        End Try
    End Function

    Public Function FnChkDBNull(ByVal strValue, ByVal StrType)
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
            strValue = Replace(strValue, vbCrLf, "")
            strValue = Replace(strValue, vbCr, "")
            strValue = Replace(strValue, vbLf, "")
            Return Trim(strValue)
        Catch
            Throw
        End Try
    End Function

    Private Function FnVerifyChildPage()
        Try
            If Request.QueryString.Item("CHILD") Is Nothing Then
                IsChildPage = False
            ElseIf Request.QueryString.Item("CHILD") = "YES" Then
                IsChildPage = True
            ElseIf Request.QueryString.Item("CHILD") = "NO" Then
                IsChildPage = False
            End If
            ViewState.Add("IsChildPage", IsChildPage)
        Catch
            Throw
        End Try
    End Function

    Private Function FnGetItAction()
        Try
            Dim StrKey As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(StrKey & "PrntTlBarAXN") IsNot Nothing Then
                If Session(StrKey & "CALLED") IsNot Nothing Then
                    FnChangeColValues("evOprtnTag", Session(StrKey & "PrntTlBarAXN"), False)
                    ProcRetKeyFldValFrmSes(Session(StrKey & "CALLED"))
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String
        Try
            Dim StrApnd As String
            For Count As Integer = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                Dim dr As DataRow = dsFlds.Tables("TBLOMTASK").Rows(Count)
                Dim StrFocusToCtrl As String
                Dim StrCtlID As String = ""
                StrCtlID = Trim(FnChkDBNull(dr.Item("CTLID"), "String"))
                Dim strEnbl As String = LCase(Trim(FnChkDBNull(dr.Item("ENABLE"), "String")))
                Dim strVi As String = LCase(Trim(FnChkDBNull(dr.Item("VISIBLE"), "String")))
                Dim strReadO As String = LCase(Trim(FnChkDBNull(dr.Item("READONLY"), "String")))
                Dim strRowHide As String = LCase(Trim(FnChkDBNull(dr.Item("ROWHIDE"), "String")))
                Dim strClearCtl As String = LCase(Trim(FnChkDBNull(dr.Item("CLEARCTL"), "String")))
                StrFocusToCtrl = Trim(FnChkDBNull(dr.Item("FOCUSTOCTRL"), "String"))
                If StrCtlID <> "" Then
                    StrApnd = StrApnd & "FnTaskGroupsProp('" & StrCtlID & "','" & strEnbl & "','" & strVi & "','" & strReadO & "','" & strRowHide & "','" & strClearCtl & "')" & vbCrLf
                    If StrFocusToCtrl <> "" Then
                        ViewState.Add("FocusToCtrl", StrFocusToCtrl)
                    End If
                End If
            Next
            Return StrApnd
        Catch
            Throw
        End Try
    End Function

    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet)
        Try

            Dim StrReturn As String = FnOMTaskGroupsProp(dsFlds)
            If StrReturn <> "" Then
                If IsStartupScriptRegistered("OMTask") = False Then
                    ViewState.Add("OMTaskGroup", StrReturn)
                    Call ProcRegStartOMTask(StrReturn, False)
                Else
                    ViewState.Add("OMTaskGroup", StrReturn)
                    Call ProcRegStartOMTask(StrReturn, True)
                End If
                If ViewState("FocusToCtrl") <> Nothing Then
                    SetFocus(CStr(ViewState("FocusToCtrl")))
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String
        Try
            Dim Iscap As Boolean = False
            If ResValue <> Nothing Then
                Dim strPath As String = "DETAIL/Table[PageCtlName='" & StrName & "']/PageCtlName"
                Dim NDLst As XmlNode = xmlDoc.SelectSingleNode(strPath)
                If Not IsNothing(NDLst) Then
                    Dim NDCapLst As XmlNodeList = NDLst.ParentNode.SelectNodes("PageCtlCaption")
                    If NDCapLst.Count > 0 Then
                        NDCapLst.Item(0).InnerText = ResValue
                        Iscap = True
                    End If
                End If
            End If
            If Iscap = True Then
                Return ResValue
            Else
                Return strCaptn
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnAssgnSessValFrmOM()
        Try
            Dim StrOMSESSIONVAL As String
            Dim StrOMSESSIONVAR(), StrOneSESSIONVAR() As String
            If FnRtnColValue("evOMSessionValue") <> "" Then
                StrOMSESSIONVAL = FnRtnColValue("evOMSessionValue")
                StrOMSESSIONVAR = FnSplit(StrOMSESSIONVAL, ",")
                For Cnt As Integer = 0 To StrOMSESSIONVAR.Length - 1
                    If StrOMSESSIONVAR(Cnt) <> "" Then
                        ReDim StrOneSESSIONVAR(2)
                        StrOneSESSIONVAR = FnSplit(StrOMSESSIONVAR(Cnt), "|")
                        If StrOneSESSIONVAR(0) <> "" AndAlso StrOneSESSIONVAR.Length > 1 Then
                            Session(StrOneSESSIONVAR(0)) = StrOneSESSIONVAR(1)
                        End If
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnSplit(ByVal Value As String, ByVal Splitter As String) As String()
        Try
            Return Split(Value, Splitter)
        Catch
            Throw
        End Try
    End Function

    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        Try
            If IsFrmErrMsg = False Then
                If HdnDynTlBrChange.Value <> "" Then
                    Dim Strval() As String = Split(HdnDynTlBrChange.Value, "#")
                    If Strval(0) <> ToolTxt.Value Then
                        ViewState.Add("DynTlBar", HdnDynTlBrChange.Value)
                        HdnDynTlBrChange.Value = ""
                    End If
                End If
            Else
                If ViewState("DynTlBar") <> "" Then
                    Dim Strval() As String = Split(ViewState("DynTlBar"), "#")
                    If Strval(0) = ToolTxt.Value Then
                        HdnDynTlBrChange.Value = ViewState("DynTlBar")
                        ViewState("DynTlBar") = ""
                    End If
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnFillcombo(ByVal ctrlName As DropDownList, ByVal strPurpose As String)
        Try
            Dim strSelCy As String = "<Select>"
            Dim StrSelCyID As String = ""
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim dsCombo As DataSet = objTdll.FnXMLToDS(objOMan.FnRtnListItem(strPurpose, objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)), "")
            If Not IsNothing(ctrlName.SelectedItem) Then
                strSelCy = ctrlName.SelectedItem.Text
                StrSelCyID = ctrlName.SelectedItem.Value
            End If
            ctrlName.Items.Clear()
            ctrlName.Items.Add(New ListItem("<Select>", ""))
            If dsCombo.Tables.Count > 0 Then
                Dim DTbl As DataTable = dsCombo.Tables(0)
                If DTbl.Rows.Count > 0 Then
                    For Count As Integer = 0 To DTbl.Rows.Count - 1
                        If DTbl.Columns.Count > 1 Then
                            ctrlName.Items.Add(New ListItem(DTbl.Rows(Count).Item(0), DTbl.Rows(Count).Item(1)))
                        Else
                            ctrlName.Items.Add(New ListItem(DTbl.Rows(Count).Item(0), DTbl.Rows(Count).Item(0)))
                        End If
                    Next
                End If
                DTbl = Nothing
            End If
            If Not IsNothing(ctrlName.Items.FindByValue(FnChkDBNull(StrSelCyID, "String"))) Then ctrlName.Items.FindByValue(FnChkDBNull(StrSelCyID, "String")).Selected = True
        Catch
            Throw
        End Try
    End Function

    Private Function FnFormDenomXML(ByVal objBOCtrl As TTBusnOptions, Optional ByVal objDenom As CyDenom = Nothing)
        Try
            Dim dsRtn As New DataSet
            Dim dsXML As New DataSet
            If objBOCtrl.IsDenomReq = TTBusnOptions.TTYesNo.YES And Not IsNothing(objDenom) Then

                If objBOCtrl.GetXML <> "" Then
                    Dim DS1 As DataSet = New DataSet
                    DS1.Tables.Add("Table")
                    Dim dtColl As DataColumnCollection = DS1.Tables(0).Columns
                    DS1.Tables(0).TableName = "ITEMDET"
                    Dim DSValue As Double
                    Dim Bln As Boolean
                    Dim Indx As Integer = 0
                    DS1.DataSetName = "DenomDet"
                    With (dtColl)
                        .Add("CyID", Type.GetType("System.String"))
                        .Add("Amount", Type.GetType("System.String"))
                        .Add("DenAmt", Type.GetType("System.String"))
                        .Add("TxnType", Type.GetType("System.String"))
                    End With
                    Dim DS As DataSet
                    DS = objTdll.FnXMLToDS(objBOCtrl.GetXML, "")
                    Dim I As Integer
                    Dim J As Integer
                    For I = 0 To DS.Tables(0).Rows.Count - 1
                        If DS1.Tables(0).Rows.Count > 0 Then
                            Bln = False
                            For J = 0 To DS1.Tables(0).Rows.Count - 1
                                If DS.Tables(0).Rows(I).Item("CyID") = DS1.Tables(0).Rows(J).Item("CyID") Then
                                    DSValue = CDbl(DS.Tables(0).Rows(I).Item("TxnAmount")) + DSValue
                                    Bln = True
                                    Exit For
                                Else
                                    DSValue = (DS.Tables(0).Rows(I).Item("TxnAmount"))
                                End If
                            Next
                        Else
                            DSValue = (DS.Tables(0).Rows(I).Item("TxnAmount"))
                        End If
                        If Bln = False Then
                            Dim DNRW As DataRow = DS1.Tables(0).NewRow
                            DS1.Tables(0).Rows.Add(DNRW)
                            Dim DSRW As DataRow = DS1.Tables(0).Rows(Indx)
                            DSRW.Item("CyID") = DS.Tables(0).Rows(I).Item("CyID")
                            DSRW.Item("Amount") = DSValue
                            DSRW.Item("DenAmt") = "0"
                            DSRW.Item("TxnType") = DS.Tables(0).Rows(I).Item("Option")
                            Indx += 1
                        Else
                            For J = 0 To DS1.Tables(0).Rows.Count - 1
                                If DS.Tables(0).Rows(I).Item("CyID") = DS1.Tables(0).Rows(J).Item("CyID") Then
                                    DS1.Tables(0).Rows(J).Item("Amount") = CDbl(DS1.Tables(0).Rows(J).Item("Amount")) + CDbl(DS.Tables(0).Rows(I).Item("TxnAmount"))
                                    DS1.Tables(0).Rows(J).Item("DenAmt") = "0"
                                End If
                            Next
                        End If
                    Next
                    objDenom.DenomDet = objTdll.FnXMLInAttrFrmt(DS1)
                End If
            End If

        Catch
            Throw
        End Try
    End Function

    Public Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)
        Try
            Dim arrValues() As String = Split(KeyWords, StrSeperator)
            For i As Integer = 3 To arrValues.Length - 1
                Select Case i
                    Case 3 : HDNOprBrID.Value = arrValues(3).ToString
                    Case 4 : FnSetBlnValue(CHKCHKForIDH, arrValues(4).ToString)
                    Case 5 : TXTOprID.Text = arrValues(5).ToString
                    Case 6 : LBLBusnDt.Text = arrValues(6).ToString
                    Case 7 : TTNInsGrpID.Text = arrValues(7).ToString
                End Select
            Next
            If arrValues.Length > 2 Then
                Select Case arrValues(2)
                    Case "C"
                        ToolTxt.Value = "M"
                    Case ""
                        ToolTxt.Value = "Z"
                    Case Else
                        ToolTxt.Value = arrValues(2)
                End Select
                If Session("PRIMARYKEY") IsNot Nothing Then
                    HDN_HDU_PK_ID.Value = Session("PRIMARYKEY")
                    BtnParent.Visible = True
                    HDNQryVUAcronym.Value = Session("ACRONYM")
                    FnLoadBsnsOptns()
                    FnFormDenomXML(TTBShrPurchase, Nothing)
                    FnToolbarActions(ToolTxt.Value, True)
                    TTBShrPurchase.ShowPending = "Y"
                End If
                Session("PRIMARYKEY") = Nothing
            Else
                ToolTxt.Value = "Z"
            End If
        Catch
            Throw
        End Try
    End Function

    Public Function FnSaveValues()
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim StrArrRtn() As String = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrArrRtn(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnSaveValues = StrArrRtn(0)
            Call FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

#End Region

End Class
