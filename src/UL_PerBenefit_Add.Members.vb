' Page events, the data set and the middle-tier calls of the performance benefit screen.
Partial Public Class UL_PerBenefit_Add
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
        Dim StrScrId As String
        Try
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not IsPostBack Then
                If Not Session(StrScrId & "PrntTlBarAXN") Is Nothing Then
                    Session.Remove(StrScrId & "PrntTlBarAXN")
                End If
                If Not Session(StrScrId & "CALLED") Is Nothing Then
                    Session.Remove(StrScrId & "CALLED")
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
            Dim StrScrId As String
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not (Session(StrScrId + "PrntTlBarAXN") Is Nothing) Then
                If Not (Session(StrScrId + "CALLED") Is Nothing) Then
                    FnChangeColValues("evOprtnTag", Session(StrScrId + "PrntTlBarAXN"), False)
                    ProcRetKeyFldValFrmSes(Session(StrScrId + "CALLED"))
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
                        CBOEmpType.Text = strKeyWords(4).ToString
                    Case 5
                        TXTEmpNo.Text = strKeyWords(5).ToString
                    Case 6
                        TXTPerBenefitId.Text = strKeyWords(6).ToString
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

            dsFlds.Tables.Add("SAM_tPreBenefitMst")
            Dim TDR As DataRow
            Dim TDT As DataColumnCollection
            TDR = dsFlds.Tables("SAM_tPreBenefitMst").NewRow
            dsFlds.Tables("SAM_tPreBenefitMst").Rows.Add(TDR)
            TDT = dsFlds.Tables("SAM_tPreBenefitMst").Columns
            With TDT
                .Add("DBranchID", System.Type.GetType("System.String"))
                .Add("BranchID", System.Type.GetType("System.String"))
                .Add("EmpType", System.Type.GetType("System.String"))
                .Add("DEmpNo", System.Type.GetType("System.String"))
                .Add("EmpNo", System.Type.GetType("System.String"))
                .Add("PerBenefitId", System.Type.GetType("System.String"))
                .Add("ContriDt", System.Type.GetType("System.String"))
                .Add("Contribution", System.Type.GetType("System.String"))
                .Add("ContriIncentives", System.Type.GetType("System.String"))
                .Add("InstiName", System.Type.GetType("System.String"))
                .Add("CourseTyp", System.Type.GetType("System.String"))
                .Add("CourStDt", System.Type.GetType("System.String"))
                .Add("CourEndDt", System.Type.GetType("System.String"))
                .Add("Place", System.Type.GetType("System.String"))
                .Add("NewBasic", System.Type.GetType("System.Double"))
                .Add("EffDt", System.Type.GetType("System.String"))
                .Add("FeePaid", System.Type.GetType("System.Double"))
                .Add("PaidBy", System.Type.GetType("System.String"))
                .Add("PaidDt", System.Type.GetType("System.String"))
                .Add("CertiObtain", System.Type.GetType("System.String"))
            End With

            dsFlds.Tables.Add("TBLCONTROL")
            Dim TCR As DataRow
            Dim TCT As DataColumnCollection
            TCR = dsFlds.Tables("TBLCONTROL").NewRow
            dsFlds.Tables("TBLCONTROL").Rows.Add(TCR)
            TCT = dsFlds.Tables("TBLCONTROL").Columns
            With TCT
                .Add("NotableContriGrd_GrdXml", System.Type.GetType("System.String"))
                .Add("NotableContriGrd_TotXml", System.Type.GetType("System.String"))
                .Add("NotableContriGrd_DelRows", System.Type.GetType("System.String"))
                .Add("NotableContriGrd_GridRecCnt", System.Type.GetType("System.Int32"))
                .Add("TrainingGrd_GrdXml", System.Type.GetType("System.String"))
                .Add("TrainingGrd_TotXml", System.Type.GetType("System.String"))
                .Add("TrainingGrd_DelRows", System.Type.GetType("System.String"))
                .Add("TrainingGrd_GridRecCnt", System.Type.GetType("System.Int32"))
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
            If dsFlds.Tables("SAM_tPreBenefitMst").Rows.Count <= 0 Then
                dsFlds.Tables("SAM_tPreBenefitMst").Rows.Add(dsFlds.Tables("SAM_tPreBenefitMst").NewRow)
            End If
            With dsFlds.Tables("SAM_tPreBenefitMst").Rows(0)
                .Item("DBranchID") = DTXTBranchID.Text.ToString
                .Item("BranchID") = TXTBranchID.Text.ToString
                .Item("EmpType") = CBOEmpType.SelectedItem.Value.ToString
                .Item("DEmpNo") = DTXTEmpNo.Text.ToString
                .Item("EmpNo") = TXTEmpNo.Text.ToString
                .Item("PerBenefitId") = TXTPerBenefitId.Text.ToString
                .Item("ContriDt") = TTDContriDt.Text.ToString
                .Item("Contribution") = TXTContribution.Text.ToString
                .Item("ContriIncentives") = TXTContriIncentives.Text.ToString
                .Item("InstiName") = CBOInstiName.SelectedItem.Value.ToString
                .Item("CourseTyp") = CBOCourseTyp.SelectedItem.Value.ToString
                .Item("CourStDt") = TTDCourStDt.Text.ToString
                .Item("CourEndDt") = TTDCourEndDt.Text.ToString
                .Item("Place") = TXTPlace.Text.ToString
                .Item("NewBasic") = TTCNewBasic.NumericValue
                .Item("EffDt") = TTDEffDt.Text.ToString
                .Item("FeePaid") = TTCFeePaid.NumericValue
                .Item("PaidBy") = CBOPaidBy.SelectedItem.Value.ToString
                .Item("PaidDt") = TTDPaidDt.Text.ToString
                .Item("CertiObtain") = CBOCertiObtain.SelectedItem.Value.ToString
            End With

            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                dsFlds.Tables("TBLCONTROL").Rows.Add(dsFlds.Tables("TBLCONTROL").NewRow)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("NotableContriGrd_GrdXml") = GRDNotableContriGrd.GetGridXml
                .Item("NotableContriGrd_TotXml") = GRDNotableContriGrd.GetTotXml
                .Item("NotableContriGrd_DelRows") = GRDNotableContriGrd.GetDelRows
                .Item("NotableContriGrd_GridRecCnt") = GRDNotableContriGrd.GetRecCnt
                .Item("TrainingGrd_GrdXml") = GRDTrainingGrd.GetGridXml
                .Item("TrainingGrd_TotXml") = GRDTrainingGrd.GetTotXml
                .Item("TrainingGrd_DelRows") = GRDTrainingGrd.GetDelRows
                .Item("TrainingGrd_GridRecCnt") = GRDTrainingGrd.GetRecCnt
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

            If dsFlds.Tables("SAM_tPreBenefitMst").Rows.Count <= 0 Then
                dsFlds.Tables("SAM_tPreBenefitMst").Rows.Add(dsFlds.Tables("SAM_tPreBenefitMst").NewRow)
            End If
            With dsFlds.Tables("SAM_tPreBenefitMst").Rows(0)
                DTXTBranchID.Text = FnChkDBNull(.Item("DBranchID"), "String")
                TXTBranchID.Text = FnChkDBNull(.Item("BranchID"), "String")
                CBOEmpType.ClearSelection()
                CBOEmpType.Items.FindByValue(FnChkDBNull(.Item("EmpType"), "String")).Selected = True
                DTXTEmpNo.Text = FnChkDBNull(.Item("DEmpNo"), "String")
                TXTEmpNo.Text = FnChkDBNull(.Item("EmpNo"), "String")
                TXTPerBenefitId.Text = FnChkDBNull(.Item("PerBenefitId"), "String")
                TTDContriDt.Text = FnChkDBNull(.Item("ContriDt"), "String")
                TXTContribution.Text = FnChkDBNull(.Item("Contribution"), "String")
                TXTContriIncentives.Text = FnChkDBNull(.Item("ContriIncentives"), "String")
                CBOInstiName.ClearSelection()
                CBOInstiName.Items.FindByValue(FnChkDBNull(.Item("InstiName"), "String")).Selected = True
                CBOCourseTyp.ClearSelection()
                CBOCourseTyp.Items.FindByValue(FnChkDBNull(.Item("CourseTyp"), "String")).Selected = True
                TTDCourStDt.Text = FnChkDBNull(.Item("CourStDt"), "String")
                TTDCourEndDt.Text = FnChkDBNull(.Item("CourEndDt"), "String")
                TXTPlace.Text = FnChkDBNull(.Item("Place"), "String")
                TTCNewBasic.Text = FnChkDBNull(.Item("NewBasic"), "Double")
                TTDEffDt.Text = FnChkDBNull(.Item("EffDt"), "String")
                TTCFeePaid.Text = FnChkDBNull(.Item("FeePaid"), "Double")
                CBOPaidBy.ClearSelection()
                CBOPaidBy.Items.FindByValue(FnChkDBNull(.Item("PaidBy"), "String")).Selected = True
                TTDPaidDt.Text = FnChkDBNull(.Item("PaidDt"), "String")
                CBOCertiObtain.ClearSelection()
                CBOCertiObtain.Items.FindByValue(FnChkDBNull(.Item("CertiObtain"), "String")).Selected = True
            End With

            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                dsFlds.Tables("TBLCONTROL").Rows.Add(dsFlds.Tables("TBLCONTROL").NewRow)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                GRDNotableContriGrd.GetGridXml = FnChkDBNull(.Item("NotableContriGrd_GrdXml"), "String")
                GRDNotableContriGrd.GetTotXml = FnChkDBNull(.Item("NotableContriGrd_TotXml"), "String")
                GRDNotableContriGrd.GetDelRows = FnChkDBNull(.Item("NotableContriGrd_DelRows"), "String")
                GRDNotableContriGrd.GetRecCnt = FnChkDBNull(.Item("NotableContriGrd_GridRecCnt"), "Int32")
                GRDTrainingGrd.GetGridXml = FnChkDBNull(.Item("TrainingGrd_GrdXml"), "String")
                GRDTrainingGrd.GetTotXml = FnChkDBNull(.Item("TrainingGrd_TotXml"), "String")
                GRDTrainingGrd.GetDelRows = FnChkDBNull(.Item("TrainingGrd_DelRows"), "String")
                GRDTrainingGrd.GetRecCnt = FnChkDBNull(.Item("TrainingGrd_GridRecCnt"), "Int32")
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
            GRDNotableContriGrd.ClearGrid()
            GRDTrainingGrd.ClearGrid()
            TTDContriDt.Text = ""
            TXTContribution.Text = ""
            TXTContriIncentives.Text = ""
            CBOInstiName.ClearSelection()
            CBOCourseTyp.ClearSelection()
            TTDCourStDt.Text = ""
            TTDCourEndDt.Text = ""
            TXTPlace.Text = ""
            TTCNewBasic.Text = ""
            TTDEffDt.Text = ""
            TTCFeePaid.Text = ""
            CBOPaidBy.ClearSelection()
            TTDPaidDt.Text = ""
            CBOCertiObtain.ClearSelection()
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
            CBOEmpType.ClearSelection()
            TXTEmpNo.Text = ""
            TXTPerBenefitId.Text = ""
        Catch
            Throw
        End Try
    End Function

    Function FnFocusToFirstCtl()
        Try
            If IsChildPage Then
                If TTDContriDt.Enabled = True Then SetFocus("TTDContriDt_TEXT")
            Else
                If TTDContriDt.Enabled = True Then SetFocus("TTDContriDt_TEXT")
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
            GRDNotableContriGrd.Enabled = Enabled
            btnAddToGRDNotableContriGrd.Disabled = Not Enabled
            GRDTrainingGrd.Enabled = Enabled
            btnAddToGRDTrainingGrd.Disabled = Not Enabled
            TTDContriDt.Enabled = Enabled
            TXTContribution.Enabled = Enabled
            TXTContriIncentives.Enabled = Enabled
            CBOInstiName.Enabled = Enabled
            CBOCourseTyp.Enabled = Enabled
            TTDCourStDt.Enabled = Enabled
            TTDCourEndDt.Enabled = Enabled
            TXTPlace.Enabled = Enabled
            TTCNewBasic.Enabled = Enabled
            TTDEffDt.Enabled = Enabled
            TTCFeePaid.Enabled = Enabled
            CBOPaidBy.Enabled = Enabled
            TTDPaidDt.Enabled = Enabled
            CBOCertiObtain.Enabled = Enabled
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
            CBOEmpType.Enabled = Enabled
            TXTEmpNo.Enabled = Enabled
            TXTPerBenefitId.Enabled = Enabled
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

End Class
