' Page events, the data set, the control groups and the middle-tier calls of the career details screen.
Partial Public Class UL_CrDetail_Add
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
                        TXTEmpNo.Text = strKeyWords(4).ToString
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

            dsFlds.Tables.Add("TBLCONTROL")
            dsFlds.Tables("TBLCONTROL").Rows.Add(dsFlds.Tables("TBLCONTROL").NewRow)
            With dsFlds.Tables("TBLCONTROL").Columns
                .Add("DBranchID", System.Type.GetType("System.String"))
                .Add("BranchID", System.Type.GetType("System.String"))
                .Add("DEmpNo", System.Type.GetType("System.String"))
                .Add("EmpNo", System.Type.GetType("System.String"))
                .Add("OrgNme", System.Type.GetType("System.String"))
                .Add("PstHld", System.Type.GetType("System.String"))
                .Add("place", System.Type.GetType("System.String"))
                .Add("SrStrDt", System.Type.GetType("System.String"))
                .Add("SrEndDt", System.Type.GetType("System.String"))
                .Add("Reason", System.Type.GetType("System.String"))
                .Add("Optype", System.Type.GetType("System.String"))
                .Add("frmDt", System.Type.GetType("System.String"))
                .Add("ToDt", System.Type.GetType("System.String"))
                .Add("Branch", System.Type.GetType("System.String"))
                .Add("Desig", System.Type.GetType("System.String"))
                .Add("Prob", System.Type.GetType("System.String"))
                .Add("Basic", System.Type.GetType("System.Double"))
                .Add("DepTo", System.Type.GetType("System.String"))
                .Add("DepFrmDt", System.Type.GetType("System.String"))
                .Add("DepToDt", System.Type.GetType("System.String"))
                .Add("position", System.Type.GetType("System.String"))
                .Add("PayDran", System.Type.GetType("System.String"))
                .Add("DepAllow", System.Type.GetType("System.Double"))
                .Add("Grdservice_GrdXml", System.Type.GetType("System.String"))
                .Add("Grdservice_TotXml", System.Type.GetType("System.String"))
                .Add("Grdservice_DelRows", System.Type.GetType("System.String"))
                .Add("Grdservice_GridRecCnt", System.Type.GetType("System.Int32"))
                .Add("Grdtrans_GrdXml", System.Type.GetType("System.String"))
                .Add("Grdtrans_TotXml", System.Type.GetType("System.String"))
                .Add("Grdtrans_DelRows", System.Type.GetType("System.String"))
                .Add("Grdtrans_GridRecCnt", System.Type.GetType("System.Int32"))
            End With

            dsFlds.Tables.Add("TBLCONTROLDEF")
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dsFlds.Tables("TBLCONTROLDEF").NewRow)
            With dsFlds.Tables("TBLCONTROLDEF").Columns
                .Add("HDU_PK_ID", System.Type.GetType("System.String"))
                .Add("URL", System.Type.GetType("System.String"))
                .Add("DynTlBrChange", System.Type.GetType("System.String"))
                .Add("DisableAll", System.Type.GetType("System.String"))
            End With

            dsFlds.Tables.Add("TBLOMTASK")
            dsFlds.Tables("TBLOMTASK").Rows.Add(dsFlds.Tables("TBLOMTASK").NewRow)
            With dsFlds.Tables("TBLOMTASK").Columns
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
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                dsFlds.Tables("TBLCONTROL").Rows.Add(dsFlds.Tables("TBLCONTROL").NewRow)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("DBranchID") = DTXTBranchID.Text.ToString
                .Item("BranchID") = TXTBranchID.Text.ToString
                .Item("DEmpNo") = DTXTEmpNo.Text.ToString
                .Item("EmpNo") = TXTEmpNo.Text.ToString
                .Item("OrgNme") = TXTOrgNme.Text.ToString
                .Item("PstHld") = TXTPstHld.Text.ToString
                .Item("place") = TXTplace.Text.ToString
                .Item("SrStrDt") = TTDSrStrDt.Text.ToString
                .Item("SrEndDt") = TTDSrEndDt.Text.ToString
                .Item("Reason") = TXTReason.Text.ToString
                .Item("Optype") = CBOOptype.SelectedItem.Value.ToString
                .Item("frmDt") = TTDfrmDt.Text.ToString
                .Item("ToDt") = TTDToDt.Text.ToString
                .Item("Branch") = TXTBranch.Text.ToString
                .Item("Desig") = CBODesig.SelectedItem.Value.ToString
                .Item("Prob") = CBOProb.SelectedItem.Value.ToString
                .Item("Basic") = TTCBasic.NumericValue
                .Item("DepTo") = CBODepTo.SelectedItem.Value.ToString
                .Item("DepFrmDt") = TTDDepFrmDt.Text.ToString
                .Item("DepToDt") = TTDDepToDt.Text.ToString
                .Item("position") = TXTposition.Text.ToString
                .Item("PayDran") = CBOPayDran.SelectedItem.Value.ToString
                .Item("DepAllow") = TTCDepAllow.NumericValue
                .Item("Grdservice_GrdXml") = GRDGrdservice.GetGridXml
                .Item("Grdservice_TotXml") = GRDGrdservice.GetTotXml
                .Item("Grdservice_DelRows") = GRDGrdservice.GetDelRows
                .Item("Grdservice_GridRecCnt") = GRDGrdservice.GetRecCnt
                .Item("Grdtrans_GrdXml") = GRDGrdtrans.GetGridXml
                .Item("Grdtrans_TotXml") = GRDGrdtrans.GetTotXml
                .Item("Grdtrans_DelRows") = GRDGrdtrans.GetDelRows
                .Item("Grdtrans_GridRecCnt") = GRDGrdtrans.GetRecCnt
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

            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                dsFlds.Tables("TBLCONTROL").Rows.Add(dsFlds.Tables("TBLCONTROL").NewRow)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                DTXTBranchID.Text = FnChkDBNull(.Item("DBranchID"), "String")
                TXTBranchID.Text = FnChkDBNull(.Item("BranchID"), "String")
                DTXTEmpNo.Text = FnChkDBNull(.Item("DEmpNo"), "String")
                TXTEmpNo.Text = FnChkDBNull(.Item("EmpNo"), "String")
                TXTOrgNme.Text = FnChkDBNull(.Item("OrgNme"), "String")
                TXTPstHld.Text = FnChkDBNull(.Item("PstHld"), "String")
                TXTplace.Text = FnChkDBNull(.Item("place"), "String")
                TTDSrStrDt.Text = FnChkDBNull(.Item("SrStrDt"), "String")
                TTDSrEndDt.Text = FnChkDBNull(.Item("SrEndDt"), "String")
                TXTReason.Text = FnChkDBNull(.Item("Reason"), "String")
                CBOOptype.ClearSelection()
                CBOOptype.Items.FindByValue(FnChkDBNull(.Item("Optype"), "String")).Selected = True
                TTDfrmDt.Text = FnChkDBNull(.Item("frmDt"), "String")
                TTDToDt.Text = FnChkDBNull(.Item("ToDt"), "String")
                TXTBranch.Text = FnChkDBNull(.Item("Branch"), "String")
                CBODesig.ClearSelection()
                CBODesig.Items.FindByValue(FnChkDBNull(.Item("Desig"), "String")).Selected = True
                CBOProb.ClearSelection()
                CBOProb.Items.FindByValue(FnChkDBNull(.Item("Prob"), "String")).Selected = True
                TTCBasic.Text = FnChkDBNull(.Item("Basic"), "Double")
                CBODepTo.ClearSelection()
                CBODepTo.Items.FindByValue(FnChkDBNull(.Item("DepTo"), "String")).Selected = True
                TTDDepFrmDt.Text = FnChkDBNull(.Item("DepFrmDt"), "String")
                TTDDepToDt.Text = FnChkDBNull(.Item("DepToDt"), "String")
                TXTposition.Text = FnChkDBNull(.Item("position"), "String")
                CBOPayDran.ClearSelection()
                CBOPayDran.Items.FindByValue(FnChkDBNull(.Item("PayDran"), "String")).Selected = True
                TTCDepAllow.Text = FnChkDBNull(.Item("DepAllow"), "Double")
                GRDGrdservice.GetGridXml = FnChkDBNull(.Item("Grdservice_GrdXml"), "String")
                GRDGrdservice.GetTotXml = FnChkDBNull(.Item("Grdservice_TotXml"), "String")
                GRDGrdservice.GetDelRows = FnChkDBNull(.Item("Grdservice_DelRows"), "String")
                GRDGrdservice.GetRecCnt = FnChkDBNull(.Item("Grdservice_GridRecCnt"), "Int32")
                GRDGrdtrans.GetGridXml = FnChkDBNull(.Item("Grdtrans_GrdXml"), "String")
                GRDGrdtrans.GetTotXml = FnChkDBNull(.Item("Grdtrans_TotXml"), "String")
                GRDGrdtrans.GetDelRows = FnChkDBNull(.Item("Grdtrans_DelRows"), "String")
                GRDGrdtrans.GetRecCnt = FnChkDBNull(.Item("Grdtrans_GridRecCnt"), "Int32")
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
            TXTOrgNme.Text = ""
            TXTPstHld.Text = ""
            TXTplace.Text = ""
            TTDSrStrDt.Text = ""
            TTDSrEndDt.Text = ""
            TXTReason.Text = ""
            GRDGrdservice.ClearGrid()
            CBOOptype.ClearSelection()
            TTDfrmDt.Text = ""
            TTDToDt.Text = ""
            TXTBranch.Text = ""
            CBODesig.ClearSelection()
            CBOProb.ClearSelection()
            TTCBasic.Text = ""
            GRDGrdtrans.ClearGrid()
            CBODepTo.ClearSelection()
            TTDDepFrmDt.Text = ""
            TTDDepToDt.Text = ""
            TXTposition.Text = ""
            CBOPayDran.ClearSelection()
            TTCDepAllow.Text = ""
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
        Catch
            Throw
        End Try
    End Function

    Function FnFocusToFirstCtl()
        Try
            If IsChildPage Then
                If TXTOrgNme.Enabled = True Then SetFocus("TXTOrgNme")
            Else
                If TXTOrgNme.Enabled = True Then SetFocus("TXTOrgNme")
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
            TXTOrgNme.Enabled = Enabled
            TXTPstHld.Enabled = Enabled
            TXTplace.Enabled = Enabled
            TTDSrStrDt.Enabled = Enabled
            TTDSrEndDt.Enabled = Enabled
            TXTReason.Enabled = Enabled
            GRDGrdservice.Enabled = Enabled
            btnAddToGRDGrdservice.Disabled = Not Enabled
            CBOOptype.Enabled = Enabled
            TTDfrmDt.Enabled = Enabled
            TTDToDt.Enabled = Enabled
            TXTBranch.Enabled = Enabled
            CBODesig.Enabled = Enabled
            CBOProb.Enabled = Enabled
            TTCBasic.Enabled = Enabled
            GRDGrdtrans.Enabled = Enabled
            btnAddToGRDGrdtrans.Disabled = Not Enabled
            CBODepTo.Enabled = Enabled
            TTDDepFrmDt.Enabled = Enabled
            TTDDepToDt.Enabled = Enabled
            TXTposition.Enabled = Enabled
            CBOPayDran.Enabled = Enabled
            TTCDepAllow.Enabled = Enabled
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
            TTFTXTEmpNo.Disabled = Not Enabled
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
            TTFTXTBranch.Disabled = Not Enabled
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
                .Item("DBranchID") = ""
                .Item("BranchID") = ""
                .Item("DEmpNo") = ""
                .Item("EmpNo") = ""
                .Item("OrgNme") = ""
                .Item("PstHld") = ""
                .Item("place") = ""
                .Item("SrStrDt") = ""
                .Item("SrEndDt") = ""
                .Item("Reason") = ""
                .Item("Optype") = ""
                .Item("frmDt") = ""
                .Item("ToDt") = ""
                .Item("Branch") = ""
                .Item("Desig") = ""
                .Item("Prob") = ""
                .Item("Basic") = 0
                .Item("DepTo") = ""
                .Item("DepFrmDt") = ""
                .Item("DepToDt") = ""
                .Item("position") = ""
                .Item("PayDran") = ""
                .Item("DepAllow") = 0
                .Item("Grdservice_GrdXml") = ""
                .Item("Grdservice_TotXml") = ""
                .Item("Grdservice_DelRows") = ""
                .Item("Grdservice_GridRecCnt") = 0
                .Item("Grdtrans_GrdXml") = ""
                .Item("Grdtrans_TotXml") = ""
                .Item("Grdtrans_DelRows") = ""
                .Item("Grdtrans_GridRecCnt") = 0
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
