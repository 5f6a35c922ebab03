' Page events, the data set and the middle-tier calls of the monetary benefit screen.
Partial Public Class UL_MonBenefit_Add
    Inherits System.Web.UI.Page

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Init
        Try
            InitializeComponent()
        Catch ex As Exception
            objErr.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = objErr.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Dim StrScript As String
            Dim arrRetVal() As String
            Dim docCaption As System.Xml.XmlDocument
            Dim StrClckdButton As String
            Dim objVal As Object

            StrScript = "<script language=javascript> window.setTimeout('FnSessionEnded()'," & ((Session.Timeout * 60) * 1000) & ")</script>"
            RegisterStartupScript("SessionExp", StrScript)

            If Session("evUsrId") = "" Then
                StrScript = "<SCRIPT language='javascript'>FnLinkUp('/UI_login.aspx')</SCRIPT>"
                RegisterStartupScript("Login", StrScript)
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
            arrRetVal = objSecurity.FuncisMnuValid(Session("UNQID"), Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), FnDateTimeStamp(Global_asax.DateFormat), Session("evBrId"), Session("evJobRole"), StrErrMsg)
            If arrRetVal(0) <> "-1" Then
                If ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                Else
                    ViewState("IsFromPostBack") = "True"
                    StrRtnErrMsg = arrRetVal(1)
                    FnShowMsgPage("PB", False)
                    blnSkipPostBackEvents = True
                End If
                Exit Sub
            End If

            If Session("evScrType") <> Nothing And Trim(Session("evScrType")) <> "" Then
                ViewState("ScrType") = Trim(Session("evScrType"))
                Session("evScrType") = ""
                HdnScrType.Value = Trim(ViewState("ScrType"))
            End If
            GetEntColFrmStorage()
            ProcRefreshSessions()

            If Not IsPostBack Then
                If IsChildPage = False Then
                    BtnParent.Visible = False
                End If
                BtnClose.Visible = False

                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    FnInitDataset()
                    procInitEntVar()
                Else
                    GetDsfldsFrmSession()
                End If

                ProcAsgnEntValues()
                StrXmlCaption = FnXMLforCaption()
                docCaption = New System.Xml.XmlDocument
                docCaption.LoadXml(StrXmlCaption)
                ProcAsgnValToCaptn(docCaption)
                StrXmlCaption = docCaption.InnerXml
                objOMan.ScrXmlCaption = StrXmlCaption
                ViewState("StrXmlCaption") = StrXmlCaption
                StrDetXmlSchema = dsFlds.GetXmlSchema
                objOMan.ScrXmlSchema = StrDetXmlSchema
                ViewState("StrDetXmlSchema") = StrDetXmlSchema

                objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "PageLoad")

                FnFillcombo(CBOLFCTyp, "LFCTyp")
                FnFillcombo(CBOLFCBlk, "LFCBlk")
                FnFillcombo(CBOLFCWthFam, "WthFamily")
                FnFillcombo(CBOLFCDomicPla, "WheRep")
                FnFillcombo(CBOLFCSurrLEvTyp, "LFCLvTyp")
                If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    ProcViewPgOpenAction()
                End If

                If Not Session("BtnTriggered") Is Nothing Then
                    If Session("BtnTriggered") = "btnGetIt" Then
                        Session.Remove("BtnTriggered")
                        FnGetItAction()
                    ElseIf Session("BtnTriggered") = "BtnParent" Or Session("BtnTriggered") = "BtnUp" Then
                        Session.Remove("BtnTriggered")
                        Session.Remove("PrntIDs")
                        StrClckdButton = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN")
                        If StrClckdButton = "" Then Exit Sub
                        FnChangeColValues("evOprtnTag", StrClckdButton, False)
                        GetEntColFrmStorage()
                        GetDsfldsFrmSession()
                        Session("Dsflds") = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "Dsflds")
                        FnExecuteTask(False)
                        FnRetriveFromDs()

                        ToolTxt.Value = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN")
                        FnToolbarActions(ToolTxt.Value, True)

                        dsFlds = Session("Dsflds")
                        Session.Remove("Dsflds")
                        FnRetriveFromDs()
                    End If
                End If

                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    If IsChildPage Then
                        BtnParent.Visible = True
                        FnInitDataset()
                        FnRetSessionVar()
                    Else
                        BtnClose.Visible = True
                        If ToolTxt.Value = "Z" Or ToolTxt.Value = "" Then
                            ProcCancelAction()
                        End If
                    End If

                    objVal = FnPageInitFuncs()
                    If objVal <> "-1" Then
                        ViewState("IsFromPostBack") = "True"
                        FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
                        Exit Sub
                    Else
                        FnRetriveFromDs()
                        HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                        ViewState("DefaultOMTask") = ViewState("OMTaskGroup")
                    End If
                End If
            Else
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
            objErr.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = objErr.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private blnSkipPostBackEvents As Boolean = False
    Protected Overrides Sub RaisePostBackEvent(ByVal sourceControl As System.Web.UI.IPostBackEventHandler, ByVal eventArgument As String)
        If blnSkipPostBackEvents Then Exit Sub
        MyBase.RaisePostBackEvent(sourceControl, eventArgument)
    End Sub

    Private Sub Page_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreRender
        Dim StrScript As String
        Dim StrPrntPage As String
        Try
            StrPrntPage = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not IsPostBack Then
                If Not Session(StrPrntPage & "PrntTlBarAXN") Is Nothing Then
                    Session.Remove(StrPrntPage & "PrntTlBarAXN")
                End If
                If Not Session(StrPrntPage & "CALLED") Is Nothing Then
                    Session.Remove(StrPrntPage & "CALLED")
                End If
            End If

            If Not IsStartupScriptRegistered("ExecuteTask") Then
                FnExecuteTask(True)
            End If

            If ViewState("OMTaskGroup") <> Nothing Then
                ProcRegStartOMTask(ViewState("OMTaskGroup"), False)
            End If

            StrScript = "<script language=JavaScript>"
            StrScript = StrScript & "fnOnProcessEnd();<"
            StrScript = StrScript & "/script>"
            RegisterStartupScript("OnProcessEnd", StrScript)
        Catch ex As Exception
            objErr.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = objErr.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnToolHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick
        Try
            FnToolbarActions(ToolTxt.Value.Trim, False)
        Catch ex As Exception
            objErr.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = objErr.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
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
            objErr.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = objErr.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub BtnParent_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnParent.ServerClick
        Try
            ProcBtnUp()
            Session("BtnTriggered") = "BtnParent"
        Catch ex As Exception
            objErr.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = objErr.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub BtnClose_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.ServerClick
        Try
            ProcBtnClose()
        Catch ex As Exception
            objErr.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = objErr.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnGetIt_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetIt.ServerClick
        Try
            FnGetIt()
        Catch ex As Exception
            objErr.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = objErr.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
        Dim blnResetTool As Boolean
        Dim StrErrMsgVal As String
        Dim strSupFuns() As String
        Dim StrPrntPage As String
        Try
            blnResetTool = False
            StrErrMsgVal = HdnErrMsgvalue.Value
            If StrErrMsgVal = "Y" And FnIsMsgTypeExist(ViewState("StrRtnErrMsg"), UCase("BRExceptions")) Then
                blnAllowOverride = True
                FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                FnToolbarActions(ToolTxt.Value.Trim, True)
                HdnErrMsgvalue.Value = ""
                Exit Sub
            End If

            If ViewState("IsFromPostBack") = "True" Then
                ProcBtnUp()
                If IsChildPage Then
                    Session("BtnTriggered") = "BtnUp"
                End If
                ViewState("IsFromPostBack") = "False"
                StrPrntPage = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
                Session(StrPrntPage & "EntColl") = Nothing
                Session(StrPrntPage & "Dsflds") = Nothing
                Exit Sub
            End If

            If Not IsNothing(ViewState("IsFromEvent")) Then
                strSupFuns = ViewState("IsFromEvent").Split("#")
                Select Case strSupFuns.Length
                    Case 0
                        ViewState("IsFromEvent") = "False"
                    Case 1
                        ViewState("IsFromEvent") = strSupFuns(0)
                    Case 2
                        ViewState("IsFromEvent") = strSupFuns(0)
                        SetFocus(strSupFuns(1))
                End Select
            End If

            If ViewState("IsFromEvent") <> "True" Then
                If ToolTxt.Value = "C" Then
                    If FnIsMsgTypeExist(ViewState("StrRtnErrMsg"), UCase("Process")) Then
                        If StrErrMsgVal = "N" Then
                            blnResetTool = True
                        ElseIf blnHasChildPage Then
                            ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag")
                            ViewState("PreTBAction") = "M"
                        End If
                    End If
                End If

                FnRetriveFromDs()

                If blnResetTool Then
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
        Catch ex As Exception
            objErr.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = objErr.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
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

    Private Function FnInitScrSessions()
        Try
            Dim StrTmp As String
            StrTmp = HdnPageQryStrVal.Value

            If Request.QueryString("MID") <> "" Then
                HdnPageQryStrVal.Value = Request.QueryString("MID") & "|"
            Else
                HdnPageQryStrVal.Value = FnRetPageHdnVal(StrTmp, 1) & "|"
            End If

            If Request.QueryString("SCR") <> "" Then
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value + Request.QueryString("SCR") & "|"
            Else
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value + FnRetPageHdnVal(StrTmp, 2) & "|"
            End If

            If Request.QueryString("MPT") <> "" Then
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value + Request.QueryString("MPT") & "|"
            Else
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value + FnRetPageHdnVal(StrTmp, 3) & "|"
            End If

            If Request.QueryString("ACR") <> "" Then
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value + Request.QueryString("ACR")
            Else
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value + FnRetPageHdnVal(StrTmp, 4)
            End If

            If FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) <> "" Then
                HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnVerifyChildPage()
        Try
            If Request.QueryString("CHILD") Is Nothing Then
                IsChildPage = False
            Else
                If Request.QueryString("CHILD") = "YES" Then
                    IsChildPage = True
                ElseIf Request.QueryString("CHILD") = "NO" Then
                    IsChildPage = False
                End If
            End If
            ViewState("IsChildPage") = IsChildPage
        Catch
            Throw
        End Try
    End Function

    Private Function FnGetItAction()
        Try
            Dim StrTmp As String
            StrTmp = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not (Session(StrTmp + "PrntTlBarAXN") Is Nothing) Then
                If Not (Session(StrTmp + "CALLED") Is Nothing) Then
                    FnChangeColValues("evOprtnTag", Session(StrTmp + "PrntTlBarAXN"), False)
                    ProcRetKeyFldValFrmSes(Session(StrTmp + "CALLED"))
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    Function FnChkDBNull(ByVal strValue, ByVal StrType)
        Try
            Select Case UCase(Trim(StrType))
                Case UCase("String")
                    If IsDBNull(strValue) Then strValue = ""
                Case UCase("Int16"), UCase("Int32"), UCase("Int64"), UCase("Double")
                    If IsDBNull(strValue) Then strValue = 0
            End Select
            strValue = Replace(strValue, Chr(13) & Chr(10), "")
            strValue = Replace(strValue, Chr(13), "")
            strValue = Replace(strValue, Chr(10), "")
            Return Trim(strValue)
        Catch
            Throw
        End Try
    End Function

    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String
        Try
            Dim StrRtnOMScript As String = ""
            Dim Count As Integer
            For Count = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                Dim dRow As DataRow = dsFlds.Tables("TBLOMTASK").Rows(Count)
                Dim StrCtrlId As String = Trim(FnChkDBNull(dRow("CTLID"), "String"))
                Dim StrEnable As String = LCase(Trim(FnChkDBNull(dRow("ENABLE"), "String")))
                Dim StrVisible As String = LCase(Trim(FnChkDBNull(dRow("VISIBLE"), "String")))
                Dim StrReadOnly As String = LCase(Trim(FnChkDBNull(dRow("READONLY"), "String")))
                Dim StrRowHide As String = LCase(Trim(FnChkDBNull(dRow("ROWHIDE"), "String")))
                Dim StrClearCtrls As String = LCase(Trim(FnChkDBNull(dRow("CLEARCTL"), "String")))
                Dim StrFocusToCtrl As String = Trim(FnChkDBNull(dRow("FOCUSTOCTRL"), "String"))
                If StrCtrlId <> "" Then
                    StrRtnOMScript = StrRtnOMScript & "FnTaskGroupsProp('" & StrCtrlId & "','" & StrEnable & "','" & StrVisible & "','" & StrReadOnly & "','" & StrRowHide & "','" & StrClearCtrls & "')" & vbCrLf
                    If StrFocusToCtrl <> "" Then
                        ViewState("FocusToCtrl") = StrFocusToCtrl
                    End If
                End If
            Next
            Return StrRtnOMScript
        Catch
            Throw
        End Try
    End Function

    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet)
        Try
            Dim StrOMScript As String
            StrOMScript = FnOMTaskGroupsProp(dsFlds)
            If StrOMScript <> "" Then
                ViewState("OMTaskGroup") = StrOMScript
                ProcRegStartOMTask(StrOMScript, IsStartupScriptRegistered("OMTask"))
                If ViewState("FocusToCtrl") <> vbNullString Then
                    SetFocus(CStr(ViewState("FocusToCtrl")))
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnAsgnCaptn(ByRef xmlDoc As System.Xml.XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String
        Dim xmlNdList As System.Xml.XmlNodeList
        Dim xmlNd As System.Xml.XmlNode
        Try
            If ResValue <> vbNullString Then
                xmlNd = xmlDoc.SelectSingleNode("DETAIL/Table[PageCtlName='" & StrName & "']/PageCtlName")
                If Not IsNothing(xmlNd) Then
                    xmlNdList = xmlNd.ParentNode.SelectNodes("PageCtlCaption")
                    If xmlNdList.Count > 0 Then
                        xmlNdList.Item(0).InnerText = ResValue
                        Return ResValue
                    End If
                End If
            End If
            Return strCaptn
        Catch
            Throw
        End Try
    End Function

    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        Try
            If IsFrmErrMsg = False Then
                Dim StrArr() As String
                If HdnDynTlBrChange.Value <> "" Then
                    StrArr = Split(HdnDynTlBrChange.Value, "#")
                    If StrArr(0) <> ToolTxt.Value Then
                        ViewState("DynTlBar") = HdnDynTlBrChange.Value
                        HdnDynTlBrChange.Value = ""
                    End If
                End If
            Else
                If Not ViewState("DynTlBar") = "" Then
                    Dim StrDynToolBar() As String
                    StrDynToolBar = Split(ViewState("DynTlBar"), "#")
                    If StrDynToolBar(0) = ToolTxt.Value Then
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
            Dim StrSltVal As String = ""
            Dim ds As DataSet
            Dim Count As Integer
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ds = objTdll.FnXMLToDS(objOMan.FnRtnListItem(strPurpose, objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)), "")
            If Not IsNothing(ctrlName.SelectedItem) Then
                StrSltVal = ctrlName.SelectedItem.Value
            End If
            ctrlName.Items.Clear()
            ctrlName.Items.Add(New ListItem("<Select>", ""))
            If ds.Tables.Count > 0 Then
                Dim objTable As DataTable = ds.Tables(0)
                For Count = 0 To objTable.Rows.Count - 1
                    If objTable.Columns.Count > 1 Then
                        ctrlName.Items.Add(New ListItem(objTable.Rows(Count)(0), objTable.Rows(Count)(1)))
                    Else
                        ctrlName.Items.Add(New ListItem(objTable.Rows(Count)(0), objTable.Rows(Count)(0)))
                    End If
                Next
            End If
            If Not IsNothing(ctrlName.Items.FindByValue(FnChkDBNull(StrSltVal, "String"))) Then ctrlName.Items.FindByValue(FnChkDBNull(StrSltVal, "String")).Selected = True
        Catch
            Throw
        End Try
    End Function

    Public Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)
        Try
            Dim strKeyWords() As String
            strKeyWords = Split(KeyWords, StrSeperator)
            Dim n, y As Integer
            n = strKeyWords.Length - 1
            For y = 3 To n Step 1
                Select Case y
                    Case 3
                        TXTBranchID.Text = strKeyWords(3).ToString
                    Case 4
                        TXTEmpNo.Text = strKeyWords(4).ToString
                    Case 5
                        TXTBenefitID.Text = strKeyWords(5).ToString
                End Select
            Next

            If (strKeyWords.Length() > 2) Then
                Select Case strKeyWords(2)
                    Case "C"
                        ToolTxt.Value = strKeyWords(2)
                        FnToolbarActions("M", True)
                    Case ""
                        ToolTxt.Value = "Z"
                        FnToolbarActions("Z", True)
                    Case Else
                        ToolTxt.Value = strKeyWords(2)
                        FnToolbarActions(ToolTxt.Value, True)
                End Select
            Else
                ToolTxt.Value = "Z"
            End If
        Catch
            Throw
        End Try
    End Function

    Public Function FnRetSessionVar()
        Try
            If StrScrType = "V" Then
                ToolTxt.Value = "V"
            Else
                ToolTxt.Value = Session("ParentPgAction")
            End If
            FnChangeColValues("evOprtnTag", ToolTxt.Value, False)
            FnAssignToDataset()
        Catch
            Throw
        End Try
    End Function

    Public Function FnSaveValues() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim StrDBVales() As String
            StrDBVales = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrDBVales(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnSaveValues = StrDBVales(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    Public Function FnRetValues() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim StrDBVales() As String
            StrDBVales = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrDBVales(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnRetValues = StrDBVales(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    Public Function FnGetUnauthorised() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim StrDBVales() As String
            StrDBVales = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrDBVales(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetUnauthorised = StrDBVales(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    Public Function FnGetHistoryValues() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim StrDBVales() As String
            StrDBVales = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrDBVales(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetHistoryValues = StrDBVales(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    Public Function FnGetDraftValues() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim StrDBVales() As String
            StrDBVales = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrDBVales(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetDraftValues = StrDBVales(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    Public Function FnDeleteValues() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim StrDBVales() As String
            StrDBVales = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrDBVales(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnDeleteValues = StrDBVales(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    Function FnInitDataset()
        Try
            dsFlds = New DataSet
            dsFlds.DataSetName = "DETAIL"

            dsFlds.Tables.Add("SAM_tMonBenefit")
            Dim TDR As DataRow
            Dim TDT As DataColumnCollection
            TDR = dsFlds.Tables("SAM_tMonBenefit").NewRow
            dsFlds.Tables("SAM_tMonBenefit").Rows.Add(TDR)
            TDT = dsFlds.Tables("SAM_tMonBenefit").Columns
            With TDT
                .Add("DBranchID", System.Type.GetType("System.String"))
                .Add("BranchID", System.Type.GetType("System.String"))
                .Add("DEmpNo", System.Type.GetType("System.String"))
                .Add("EmpNo", System.Type.GetType("System.String"))
                .Add("BenefitID", System.Type.GetType("System.String"))
                .Add("Purpose", System.Type.GetType("System.String"))
                .Add("Basic", System.Type.GetType("System.Double"))
                .Add("IncreAmt", System.Type.GetType("System.Double"))
                .Add("IncreDt", System.Type.GetType("System.String"))
                .Add("NextIncDt", System.Type.GetType("System.String"))
                .Add("Remarks", System.Type.GetType("System.String"))
                .Add("EduSancAmt", System.Type.GetType("System.Double"))
                .Add("EduSancDt", System.Type.GetType("System.String"))
                .Add("EduDtPaid", System.Type.GetType("System.String"))
                .Add("EduRemarks", System.Type.GetType("System.String"))
                .Add("LFCTyp", System.Type.GetType("System.String"))
                .Add("LFCSancDt", System.Type.GetType("System.String"))
                .Add("LFCBlk", System.Type.GetType("System.String"))
                .Add("LFCBlkStDt", System.Type.GetType("System.String"))
                .Add("LFCBlkEndDt", System.Type.GetType("System.String"))
                .Add("LFCWthFam", System.Type.GetType("System.String"))
                .Add("LFCTotMem", System.Type.GetType("System.String"))
                .Add("LTAAmt", System.Type.GetType("System.Double"))
                .Add("LFCDomicPla", System.Type.GetType("System.String"))
                .Add("LFCFrmPlc", System.Type.GetType("System.String"))
                .Add("LFCToPlc", System.Type.GetType("System.String"))
                .Add("LFCFrmDt", System.Type.GetType("System.String"))
                .Add("LFCToDt", System.Type.GetType("System.String"))
                .Add("LFCAdv", System.Type.GetType("System.Double"))
                .Add("LFCSurrDay", System.Type.GetType("System.String"))
                .Add("LFCSurrDt", System.Type.GetType("System.String"))
                .Add("LFCSurrLEvTyp", System.Type.GetType("System.String"))
                .Add("LFCLevFrmDt", System.Type.GetType("System.String"))
                .Add("LFCLevToDt", System.Type.GetType("System.String"))
                .Add("LFCCarryDt", System.Type.GetType("System.String"))
                .Add("Balance", System.Type.GetType("System.String"))
            End With

            dsFlds.Tables.Add("TBLCONTROL")
            Dim TCR As DataRow
            Dim TCT As DataColumnCollection
            TCR = dsFlds.Tables("TBLCONTROL").NewRow
            dsFlds.Tables("TBLCONTROL").Rows.Add(TCR)
            TCT = dsFlds.Tables("TBLCONTROL").Columns
            With TCT
                .Add("GrdIncrement_GrdXml", System.Type.GetType("System.String"))
                .Add("GrdIncrement_TotXml", System.Type.GetType("System.String"))
                .Add("GrdIncrement_DelRows", System.Type.GetType("System.String"))
                .Add("GrdIncrement_GridRecCnt", System.Type.GetType("System.Int32"))
            End With

            dsFlds.Tables.Add("TBLCONTROLDEF")
            Dim TDDR As DataRow
            Dim TDDT As DataColumnCollection
            TDDR = dsFlds.Tables("TBLCONTROLDEF").NewRow
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(TDDR)
            TDDT = dsFlds.Tables("TBLCONTROLDEF").Columns
            With TDDT
                .Add("HDU_PK_ID", System.Type.GetType("System.String"))
                .Add("URL", System.Type.GetType("System.String"))
                .Add("DynTlBrChange", System.Type.GetType("System.String"))
                .Add("DisableAll", System.Type.GetType("System.String"))
            End With

            dsFlds.Tables.Add("TBLOMTASK")
            Dim TDOMR As DataRow
            Dim TDOMT As DataColumnCollection
            TDOMR = dsFlds.Tables("TBLOMTASK").NewRow
            dsFlds.Tables("TBLOMTASK").Rows.Add(TDOMR)
            TDOMT = dsFlds.Tables("TBLOMTASK").Columns
            With TDOMT
                .Add("CTLID", System.Type.GetType("System.String"))
                .Add("ENABLE", System.Type.GetType("System.String"))
                .Add("VISIBLE", System.Type.GetType("System.String"))
                .Add("READONLY", System.Type.GetType("System.String"))
                .Add("ROWHIDE", System.Type.GetType("System.String"))
                .Add("CLEARCTL", System.Type.GetType("System.String"))
                .Add("FOCUSTOCTRL", System.Type.GetType("System.String"))
            End With

        Catch
            Throw
        End Try
    End Function

    Function FnAssignToDataset()
        Try
            If dsFlds.Tables("SAM_tMonBenefit").Rows.Count <= 0 Then
                dsFlds.Tables("SAM_tMonBenefit").Rows.Add(dsFlds.Tables("SAM_tMonBenefit").NewRow)
            End If
            With dsFlds.Tables("SAM_tMonBenefit").Rows(0)
                .Item("DBranchID") = DTXTBranchID.Text.ToString
                .Item("BranchID") = TXTBranchID.Text.ToString
                .Item("DEmpNo") = DTXTEmpNo.Text.ToString
                .Item("EmpNo") = TXTEmpNo.Text.ToString
                .Item("BenefitID") = TXTBenefitID.Text.ToString
                .Item("Purpose") = CBOPurpose.SelectedItem.Value.ToString
                .Item("Basic") = TTCBasic.NumericValue
                .Item("IncreAmt") = TTCIncreAmt.NumericValue
                .Item("IncreDt") = TTDIncreDt.Text.ToString
                .Item("NextIncDt") = TTDNextIncDt.Text.ToString
                .Item("Remarks") = TXTRemarks.Text.ToString
                .Item("EduSancAmt") = TTCEduSancAmt.NumericValue
                .Item("EduSancDt") = TTDEduSancDt.Text.ToString
                .Item("EduDtPaid") = TTDEduDtPaid.Text.ToString
                .Item("EduRemarks") = TXTEduRemarks.Text.ToString
                .Item("LFCTyp") = CBOLFCTyp.SelectedItem.Value.ToString
                .Item("LFCSancDt") = TTDLFCSancDt.Text.ToString
                .Item("LFCBlk") = CBOLFCBlk.SelectedItem.Value.ToString
                .Item("LFCBlkStDt") = TTDLFCBlkStDt.Text.ToString
                .Item("LFCBlkEndDt") = TTDLFCBlkEndDt.Text.ToString
                .Item("LFCWthFam") = CBOLFCWthFam.SelectedItem.Value.ToString
                .Item("LFCTotMem") = TXTLFCTotMem.Text.ToString
                .Item("LTAAmt") = TTCLTAAmt.NumericValue
                .Item("LFCDomicPla") = CBOLFCDomicPla.SelectedItem.Value.ToString
                .Item("LFCFrmPlc") = TXTLFCFrmPlc.Text.ToString
                .Item("LFCToPlc") = TXTLFCToPlc.Text.ToString
                .Item("LFCFrmDt") = TTDLFCFrmDt.Text.ToString
                .Item("LFCToDt") = TTDLFCToDt.Text.ToString
                .Item("LFCAdv") = TTCLFCAdv.NumericValue
                .Item("LFCSurrDay") = TXTLFCSurrDay.Text.ToString
                .Item("LFCSurrDt") = TTDLFCSurrDt.Text.ToString
                .Item("LFCSurrLEvTyp") = CBOLFCSurrLEvTyp.SelectedItem.Value.ToString
                .Item("LFCLevFrmDt") = TTDLFCLevFrmDt.Text.ToString
                .Item("LFCLevToDt") = TTDLFCLevToDt.Text.ToString
                .Item("LFCCarryDt") = TTDLFCCarryDt.Text.ToString
                .Item("Balance") = TXTBalance.Text.ToString
            End With

            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                dsFlds.Tables("TBLCONTROL").Rows.Add(dsFlds.Tables("TBLCONTROL").NewRow)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("GrdIncrement_GrdXml") = GRDGrdIncrement.GetGridXml
                .Item("GrdIncrement_TotXml") = GRDGrdIncrement.GetTotXml
                .Item("GrdIncrement_DelRows") = GRDGrdIncrement.GetDelRows
                .Item("GrdIncrement_GridRecCnt") = GRDGrdIncrement.GetRecCnt
            End With

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dsFlds.Tables("TBLCONTROLDEF").NewRow)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = HDN_HDU_PK_ID.Value.ToString
                .Item("URL") = HDN_URL.Value.ToString
                .Item("DynTlBrChange") = HdnDynTlBrChange.Value.ToString
                .Item("DisableAll") = HDNDisableAll.Value.ToString
            End With

            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                dsFlds.Tables("TBLOMTASK").Rows.Add(dsFlds.Tables("TBLOMTASK").NewRow)
            End If
            ProcClearOMTaskDS(dsFlds)
        Catch
            Throw
        End Try
    End Function

    Function FnRetriveFromDs()
        Try
            sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
            sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
            sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
            sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")

            If dsFlds.Tables("SAM_tMonBenefit").Rows.Count <= 0 Then
                dsFlds.Tables("SAM_tMonBenefit").Rows.Add(dsFlds.Tables("SAM_tMonBenefit").NewRow)
            End If
            With dsFlds.Tables("SAM_tMonBenefit").Rows(0)
                DTXTBranchID.Text = FnChkDBNull(.Item("DBranchID"), "String")
                TXTBranchID.Text = FnChkDBNull(.Item("BranchID"), "String")
                DTXTEmpNo.Text = FnChkDBNull(.Item("DEmpNo"), "String")
                TXTEmpNo.Text = FnChkDBNull(.Item("EmpNo"), "String")
                TXTBenefitID.Text = FnChkDBNull(.Item("BenefitID"), "String")
                CBOPurpose.ClearSelection()
                CBOPurpose.Items.FindByValue(FnChkDBNull(.Item("Purpose"), "String")).Selected = True
                TTCBasic.Text = FnChkDBNull(.Item("Basic"), "Double")
                TTCIncreAmt.Text = FnChkDBNull(.Item("IncreAmt"), "Double")
                TTDIncreDt.Text = FnChkDBNull(.Item("IncreDt"), "String")
                TTDNextIncDt.Text = FnChkDBNull(.Item("NextIncDt"), "String")
                TXTRemarks.Text = FnChkDBNull(.Item("Remarks"), "String")
                TTCEduSancAmt.Text = FnChkDBNull(.Item("EduSancAmt"), "Double")
                TTDEduSancDt.Text = FnChkDBNull(.Item("EduSancDt"), "String")
                TTDEduDtPaid.Text = FnChkDBNull(.Item("EduDtPaid"), "String")
                TXTEduRemarks.Text = FnChkDBNull(.Item("EduRemarks"), "String")
                CBOLFCTyp.ClearSelection()
                CBOLFCTyp.Items.FindByValue(FnChkDBNull(.Item("LFCTyp"), "String")).Selected = True
                TTDLFCSancDt.Text = FnChkDBNull(.Item("LFCSancDt"), "String")
                CBOLFCBlk.ClearSelection()
                CBOLFCBlk.Items.FindByValue(FnChkDBNull(.Item("LFCBlk"), "String")).Selected = True
                TTDLFCBlkStDt.Text = FnChkDBNull(.Item("LFCBlkStDt"), "String")
                TTDLFCBlkEndDt.Text = FnChkDBNull(.Item("LFCBlkEndDt"), "String")
                CBOLFCWthFam.ClearSelection()
                CBOLFCWthFam.Items.FindByValue(FnChkDBNull(.Item("LFCWthFam"), "String")).Selected = True
                TXTLFCTotMem.Text = FnChkDBNull(.Item("LFCTotMem"), "String")
                TTCLTAAmt.Text = FnChkDBNull(.Item("LTAAmt"), "Double")
                CBOLFCDomicPla.ClearSelection()
                CBOLFCDomicPla.Items.FindByValue(FnChkDBNull(.Item("LFCDomicPla"), "String")).Selected = True
                TXTLFCFrmPlc.Text = FnChkDBNull(.Item("LFCFrmPlc"), "String")
                TXTLFCToPlc.Text = FnChkDBNull(.Item("LFCToPlc"), "String")
                TTDLFCFrmDt.Text = FnChkDBNull(.Item("LFCFrmDt"), "String")
                TTDLFCToDt.Text = FnChkDBNull(.Item("LFCToDt"), "String")
                TTCLFCAdv.Text = FnChkDBNull(.Item("LFCAdv"), "Double")
                TXTLFCSurrDay.Text = FnChkDBNull(.Item("LFCSurrDay"), "String")
                TTDLFCSurrDt.Text = FnChkDBNull(.Item("LFCSurrDt"), "String")
                CBOLFCSurrLEvTyp.ClearSelection()
                CBOLFCSurrLEvTyp.Items.FindByValue(FnChkDBNull(.Item("LFCSurrLEvTyp"), "String")).Selected = True
                TTDLFCLevFrmDt.Text = FnChkDBNull(.Item("LFCLevFrmDt"), "String")
                TTDLFCLevToDt.Text = FnChkDBNull(.Item("LFCLevToDt"), "String")
                TTDLFCCarryDt.Text = FnChkDBNull(.Item("LFCCarryDt"), "String")
                TXTBalance.Text = FnChkDBNull(.Item("Balance"), "String")
            End With

            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                dsFlds.Tables("TBLCONTROL").Rows.Add(dsFlds.Tables("TBLCONTROL").NewRow)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                GRDGrdIncrement.GetGridXml = FnChkDBNull(.Item("GrdIncrement_GrdXml"), "String")
                GRDGrdIncrement.GetTotXml = FnChkDBNull(.Item("GrdIncrement_TotXml"), "String")
                GRDGrdIncrement.GetDelRows = FnChkDBNull(.Item("GrdIncrement_DelRows"), "String")
                GRDGrdIncrement.GetRecCnt = FnChkDBNull(.Item("GrdIncrement_GridRecCnt"), "Int32")
            End With

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dsFlds.Tables("TBLCONTROLDEF").NewRow)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                HDN_HDU_PK_ID.Value = FnChkDBNull(.Item("HDU_PK_ID"), "String")
                HDN_URL.Value = FnChkDBNull(.Item("URL"), "String")
                HdnDynTlBrChange.Value = FnChkDBNull(.Item("DynTlBrChange"), "String")
                HDNDisableAll.Value = FnChkDBNull(.Item("DisableAll"), "String")
            End With

            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                dsFlds.Tables("TBLOMTASK").Rows.Add(dsFlds.Tables("TBLOMTASK").NewRow)
            End If
            FnGetOMTaskGroup(dsFlds)
        Catch
            Throw
        End Try
    End Function

    Function FnClearParentFrmCtls()
        Try

        Catch
            Throw
        End Try
    End Function

    Function FnClearCtls()
        Try
            GRDGrdIncrement.ClearGrid()
            CBOPurpose.ClearSelection()
            TTCBasic.Text = ""
            TTCIncreAmt.Text = ""
            TTDIncreDt.Text = ""
            TTDNextIncDt.Text = ""
            TXTRemarks.Text = ""
            TTCEduSancAmt.Text = ""
            TTDEduSancDt.Text = ""
            TTDEduDtPaid.Text = ""
            TXTEduRemarks.Text = ""
            CBOLFCTyp.ClearSelection()
            TTDLFCSancDt.Text = ""
            CBOLFCBlk.ClearSelection()
            TTDLFCBlkStDt.Text = ""
            TTDLFCBlkEndDt.Text = ""
            CBOLFCWthFam.ClearSelection()
            TXTLFCTotMem.Text = ""
            TTCLTAAmt.Text = ""
            CBOLFCDomicPla.ClearSelection()
            TXTLFCFrmPlc.Text = ""
            TXTLFCToPlc.Text = ""
            TTDLFCFrmDt.Text = ""
            TTDLFCToDt.Text = ""
            TTCLFCAdv.Text = ""
            TXTLFCSurrDay.Text = ""
            TTDLFCSurrDt.Text = ""
            CBOLFCSurrLEvTyp.ClearSelection()
            TTDLFCLevFrmDt.Text = ""
            TTDLFCLevToDt.Text = ""
            TTDLFCCarryDt.Text = ""
            TXTBalance.Text = ""
            HDN_HDU_PK_ID.Value = ""
            HDN_URL.Value = ""
            HdnDynTlBrChange.Value = ""
            HDNDisableAll.Value = ""
        Catch
            Throw
        End Try
    End Function

    Function FnClearParentFrmKeyCtls()
        Try

        Catch
            Throw
        End Try
    End Function

    Function FnClearKeyCtls()
        Try
            TXTBranchID.Text = ""
            TXTEmpNo.Text = ""
            TXTBenefitID.Text = ""
        Catch
            Throw
        End Try
    End Function

    Function FnFocusToFirstCtl()
        Try
            If IsChildPage Then
                If CBOPurpose.Enabled = True Then SetFocus("CBOPurpose")
            Else
                If CBOPurpose.Enabled = True Then SetFocus("CBOPurpose")
            End If
        Catch
            Throw
        End Try
    End Function

    Function FnEnableParentFrmCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function

    Function FnEnableCtls(ByVal Enabled As Boolean)
        Try
            GRDGrdIncrement.Enabled = Enabled
            btnAddToGRDGrdIncrement.Disabled = Not Enabled
            CBOPurpose.Enabled = Enabled
            TTCBasic.Enabled = Enabled
            TTCIncreAmt.Enabled = Enabled
            TTDIncreDt.Enabled = Enabled
            TTDNextIncDt.Enabled = Enabled
            TXTRemarks.Enabled = Enabled
            TTCEduSancAmt.Enabled = Enabled
            TTDEduSancDt.Enabled = Enabled
            TTDEduDtPaid.Enabled = Enabled
            TXTEduRemarks.Enabled = Enabled
            CBOLFCTyp.Enabled = Enabled
            TTDLFCSancDt.Enabled = Enabled
            CBOLFCBlk.Enabled = Enabled
            TTDLFCBlkStDt.Enabled = Enabled
            TTDLFCBlkEndDt.Enabled = Enabled
            CBOLFCWthFam.Enabled = Enabled
            TXTLFCTotMem.Enabled = Enabled
            TTCLTAAmt.Enabled = Enabled
            CBOLFCDomicPla.Enabled = Enabled
            TXTLFCFrmPlc.Enabled = Enabled
            TXTLFCToPlc.Enabled = Enabled
            TTDLFCFrmDt.Enabled = Enabled
            TTDLFCToDt.Enabled = Enabled
            TTCLFCAdv.Enabled = Enabled
            TXTLFCSurrDay.Enabled = Enabled
            TTDLFCSurrDt.Enabled = Enabled
            CBOLFCSurrLEvTyp.Enabled = Enabled
            TTDLFCLevFrmDt.Enabled = Enabled
            TTDLFCLevToDt.Enabled = Enabled
            TTDLFCCarryDt.Enabled = Enabled
            TXTBalance.Enabled = Enabled
        Catch
            Throw
        End Try
    End Function

    Function FnEnableBtnCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function

    Function FnEnableParentFrmKeyCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function

    Function FnEnableKeyCtls(ByVal Enabled As Boolean)
        Try
            TXTBranchID.Enabled = Enabled
            TXTEmpNo.Enabled = Enabled
            TXTBenefitID.Enabled = Enabled
        Catch
            Throw
        End Try
    End Function

    Function FnEnableParentFrmSubKeyCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function

    Function FnEnableSubKeyCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function

    Function FnEnableParentFrmSubCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function

    Function FnEnableSubCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function

    Function FnClearDataset()
        Try
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                dsFlds.Tables("TBLCONTROL").Rows.Add(dsFlds.Tables("TBLCONTROL").NewRow)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("GrdIncrement_GrdXml") = ""
                .Item("GrdIncrement_TotXml") = ""
                .Item("GrdIncrement_DelRows") = ""
                .Item("GrdIncrement_GridRecCnt") = 0
            End With
            If dsFlds.Tables("SAM_tMonBenefit").Rows.Count <= 0 Then
                dsFlds.Tables("SAM_tMonBenefit").Rows.Add(dsFlds.Tables("SAM_tMonBenefit").NewRow)
            End If
            With dsFlds.Tables("SAM_tMonBenefit").Rows(0)
                .Item("DBranchID") = ""
                .Item("BranchID") = ""
                .Item("DEmpNo") = ""
                .Item("EmpNo") = ""
                .Item("BenefitID") = ""
                .Item("Purpose") = ""
                .Item("Basic") = 0
                .Item("IncreAmt") = 0
                .Item("IncreDt") = ""
                .Item("NextIncDt") = ""
                .Item("Remarks") = ""
                .Item("EduSancAmt") = 0
                .Item("EduSancDt") = ""
                .Item("EduDtPaid") = ""
                .Item("EduRemarks") = ""
                .Item("LFCTyp") = ""
                .Item("LFCSancDt") = ""
                .Item("LFCBlk") = ""
                .Item("LFCBlkStDt") = ""
                .Item("LFCBlkEndDt") = ""
                .Item("LFCWthFam") = ""
                .Item("LFCTotMem") = ""
                .Item("LTAAmt") = 0
                .Item("LFCDomicPla") = ""
                .Item("LFCFrmPlc") = ""
                .Item("LFCToPlc") = ""
                .Item("LFCFrmDt") = ""
                .Item("LFCToDt") = ""
                .Item("LFCAdv") = 0
                .Item("LFCSurrDay") = ""
                .Item("LFCSurrDt") = ""
                .Item("LFCSurrLEvTyp") = ""
                .Item("LFCLevFrmDt") = ""
                .Item("LFCLevToDt") = ""
                .Item("LFCCarryDt") = ""
                .Item("Balance") = ""
            End With
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dsFlds.Tables("TBLCONTROLDEF").NewRow)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = ""
                .Item("URL") = ""
                .Item("DynTlBrChange") = ""
                .Item("DisableAll") = ""
            End With
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                dsFlds.Tables("TBLOMTASK").Rows.Add(dsFlds.Tables("TBLOMTASK").NewRow)
            End If
            ProcClearOMTaskDS(dsFlds)
        Catch
            Throw
        End Try
    End Function

    Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True)
        Try
            If IsChildPage = True Then
                FnEnableParentFrmCtls(False)
                FnEnableParentFrmSubCtls(False)
                FnEnableParentFrmKeyCtls(False)
                FnEnableParentFrmSubKeyCtls(False)
            Else
                FnEnableParentFrmCtls(ShwNonKeyflds)
                FnEnableParentFrmSubCtls(ShwNonKeyflds)
                FnEnableParentFrmKeyCtls(Not (ShwNonKeyflds))
                FnEnableParentFrmSubKeyCtls(Not (ShwNonKeyflds))
            End If
            FnEnableCtls(ShwNonKeyflds)
            FnEnableSubCtls(ShwNonKeyflds)
            FnEnableKeyCtls(Not (ShwNonKeyflds))
            FnEnableSubKeyCtls(Not (ShwNonKeyflds))
            If IsSetFocus = True Then
                If ShwNonKeyflds = True Then
                    FnFocusToFirstCtl()
                Else
                    FnFocusToFirstKCtl()
                End If
            End If
        Catch
            Throw
        End Try
    End Function

End Class
