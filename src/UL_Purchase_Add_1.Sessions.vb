Partial Public Class UL_Purchase_Add_1
    Inherits System.Web.UI.Page

#Region "Page events"

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        Try
            InitializeComponent()
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim strscript As String
        Dim ScrTypeArr() As String
        Try
            strscript = "<script language=javascript> window.setTimeout('FnSessionEnded()'," & Session.Timeout * 60 * 1000 & ")</script>"
            RegisterStartupScript("SessionExp", strscript)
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
            ScrTypeArr = objSecurity.FuncisMnuValid(Session("UNQID"), Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), FnDateTimeStamp(Global_asax.DateFormat), Session("evBrId"), Session("evJobRole"), StrErrMsg)
            If ScrTypeArr(0) <> "-1" Then
                If Me.ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    Exit Sub
                Else
                    Me.ViewState("IsFromPostBack") = "True"
                    StrRtnErrMsg = ScrTypeArr(1)
                    FnShowMsgPage("PB", False)
                    blnSkipPostBackEvents = True
                    Exit Sub
                End If
            End If
            If Session("evScrType") <> Nothing And Trim(Session("evScrType")) <> "" Then
                ViewState("ScrType") = Trim(Session("evScrType"))
                Session("evScrType") = ""
                HdnScrType.Value = Trim(ViewState("ScrType"))
            End If

            GetEntColFrmStorage()
            ProcRefreshSessions()
            If Not IsPostBack Then
                If Not IsChildPage Then BtnParent.Visible = False
                BtnClose.Visible = False
                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    FnInitDataset()
                    procInitEntVar()
                Else
                    GetDsfldsFrmSession()
                End If
                ProcAsgnEntValues()
                StrXmlCaption = FnXMLforCaption()
                Dim xmldocCaption As New System.Xml.XmlDocument
                xmldocCaption.LoadXml(StrXmlCaption)
                ProcAsgnValToCaptn(xmldocCaption)
                StrXmlCaption = xmldocCaption.InnerXml
                objOMan.ScrXmlCaption = StrXmlCaption
                ViewState("StrXmlCaption") = StrXmlCaption
                StrDetXmlSchema = dsFlds.GetXmlSchema
                objOMan.ScrXmlSchema = StrDetXmlSchema
                ViewState("StrDetXmlSchema") = StrDetXmlSchema
                objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "PageLoad")
                FnFillcombo(CBOAssetType, "ASSET")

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
                        Dim BtnIdSes As String
                        BtnIdSes = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN")
                        If BtnIdSes = "" Then Exit Sub
                        FnChangeColValues("evOprtnTag", BtnIdSes, False)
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

                    Dim PageInitFunRtnErr
                    PageInitFunRtnErr = FnPageInitFuncs()
                    If PageInitFunRtnErr <> "-1" Then
                        Me.ViewState("IsFromPostBack") = "True"
                        FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
                        Exit Sub
                    End If
                    FnRetriveFromDs()
                    HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
                    Me.ViewState("DefaultOMTask") = Me.ViewState("OMTaskGroup")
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
            HDNDate.Value = Session("evBusnsDt")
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
        Dim StrScript As String
        Dim strScrId As String
        Try
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not IsPostBack Then
                If Not Session(strScrId & "PrntTlBarAXN") Is Nothing Then Session.Remove(strScrId & "PrntTlBarAXN")
                If Not Session(strScrId & "CALLED") Is Nothing Then Session.Remove(strScrId & "CALLED")
            End If
            If Not IsStartupScriptRegistered("ExecuteTask") Then FnExecuteTask(True)
            If Me.ViewState("OMTaskGroup") <> Nothing Then ProcRegStartOMTask(Me.ViewState("OMTaskGroup"), False)
            StrScript = "<script language=JavaScript>fnOnProcessEnd();</script>"
            RegisterStartupScript("OnProcessEnd", StrScript)
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region

#Region "Hidden buttons"

    Private Sub btnToolHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick
        Try
            FnToolbarActions(ToolTxt.Value.Trim(), False)
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHidden.ServerClick
        Try
            Dim RetVal
            btnHidden.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            RetVal = FnUIEventRtnFuncs("btnHidden", "ServerClick")
            If RetVal <> "-1" Then
                Me.ViewState("IsFromEvent") = "True#btnHidden"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            End If
            FnRetriveFromDs()
            FnAssgnSessValFrmOM()
            If FnRtnColValue("evOMSplValue") <> "" Then
                RegisterStartupScript("btnHidden", FnRtnColValue("evOMSplValue"))
            End If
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
                FnGHUToolBarAction(ToolTxt.Value.Trim(), False)
            End If
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region


#Region "Buttons"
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
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex) ' publish the exception
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub btnGetIt_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetIt.ServerClick
        Try
            FnGetIt()
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex) ' publish the exception
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
        Try
            Dim blnSkip As Boolean = False
            Dim strHdnErrMsg As String = HdnErrMsgvalue.Value
            If strHdnErrMsg = "Y" And FnIsMsgTypeExist(ViewState("StrRtnErrMsg"), UCase("BRExceptions")) Then
                blnAllowOverride = True
                FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                FnToolbarActions(Me.ToolTxt.Value.Trim, True)
                HdnErrMsgvalue.Value = ""
            Else
                If ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    If IsChildPage = True Then
                        Session("BtnTriggered") = "BtnUp"
                    End If
                    ViewState("IsFromPostBack") = "False"
                    Dim StrScrId As String
                    StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
                    Session(StrScrId + "EntColl") = Nothing
                    Session(StrScrId + "Dsflds") = Nothing
                Else

                    If Not IsNothing(ViewState("IsFromEvent")) Then
                        Dim strOrgValues() As String = ViewState("IsFromEvent").Split("#")
                        Select Case strOrgValues.Length
                            Case 0
                                ViewState("IsFromEvent") = "False"
                            Case 1
                                ViewState("IsFromEvent") = strOrgValues(0)
                            Case 2
                                ViewState("IsFromEvent") = strOrgValues(0)
                                Me.SetFocus(strOrgValues(1))
                        End Select
                    End If
                    If ViewState("IsFromEvent") <> "True" Then
                        If Me.ToolTxt.Value = "C" Then
                            If FnIsMsgTypeExist(ViewState("StrRtnErrMsg"), UCase("Process")) Then
                                If strHdnErrMsg = "N" Then
                                    blnSkip = True
                                ElseIf blnHasChildPage Then
                                    ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag")
                                    ViewState("PreTBAction") = "M"
                                End If
                            End If
                        End If
                        FnRetriveFromDs()
                        If blnSkip Then
                            ViewState("PreTBAction") = "Z"
                            ProcCancelAction()
                        ElseIf StrScrType = "V" And ViewState("PreTBAction") = "V" Then
                            ViewState("PreTBAction") = "Z"
                            FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                            FnToolbarActions(ViewState("PreTBAction"), True)
                        End If
                        FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                        Me.ToolTxt.Value = ViewState("PreTBAction")
                        FnRecModifyStatus(True)
                        FnChangeToPreTBAction()
                    Else
                        ViewState("IsFromEvent") = "False"
                    End If

                End If
            End If
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub Page_Unload(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Unload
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

#End Region

#Region "Requests to the middle tier"
    Private Function FnInitScrSessions()


        Try
            Dim strApndStr As String = HdnPageQryStrVal.Value
            If Request.QueryString("MID") <> "" Then
                HdnPageQryStrVal.Value = Request.QueryString("MID") & "|"
            Else
                HdnPageQryStrVal.Value = FnRetPageHdnVal(strApndStr, 1) & "|"
            End If
            If Request.QueryString("SCR") <> "" Then
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & Request.QueryString("SCR") & "|"
            Else
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & FnRetPageHdnVal(strApndStr, 2) & "|"
            End If

            If Request.QueryString("MPT") <> "" Then
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & Request.QueryString("MPT") & "|"
            Else
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & FnRetPageHdnVal(strApndStr, 3) & "|"
            End If
            If Request.QueryString("ACR") <> "" Then
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & Request.QueryString("ACR")
            Else
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & FnRetPageHdnVal(strApndStr, 4)
            End If


            If FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) <> "" Then
                HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            End If

        Catch
            Throw
        End Try

    End Function
    Public Function FnChkDBNull(ByVal strValue, ByVal StrType)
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
    Private Function FnVerifyChildPage()
        Try
            If Request.QueryString("CHILD") Is Nothing Then
                IsChildPage = False
            ElseIf Request.QueryString("CHILD") = "YES" Then
                IsChildPage = True
            ElseIf Request.QueryString("CHILD") = "NO" Then
                IsChildPage = False
            End If
            ViewState("IsChildPage") = IsChildPage
        Catch
            Throw
        End Try
    End Function
    Private Function FnGetItAction()

        Try
            Dim strScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not (Session(strScrId & "PrntTlBarAXN") Is Nothing) Then
                If Not (Session(strScrId & "CALLED") Is Nothing) Then
                    FnChangeColValues("evOprtnTag", Session(strScrId & "PrntTlBarAXN"), False)
                    ProcRetKeyFldValFrmSes(Session(strScrId & "CALLED"))
                End If
            End If
        Catch
            Throw
        End Try

    End Function
    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String
        Dim CtlID As String
        Dim StrBld As String
        Dim StrToolTip As String
        Dim StrEnabled As String
        Dim StrVisible As String
        Dim StrReadOnly As String
        Dim StrRowHide As String
        Dim StrClrCtrl As String
        Dim StrFocusToCtrl As String
        Try

            For i As Integer = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                Dim row As DataRow = dsFlds.Tables("TBLOMTASK").Rows(i)
                CtlID = ""
                CtlID = Trim(FnChkDBNull(row("CTLID"), "String"))
                StrEnabled = LCase(Trim(FnChkDBNull(row("ENABLE"), "String")))
                StrVisible = LCase(Trim(FnChkDBNull(row("VISIBLE"), "String")))
                StrReadOnly = LCase(Trim(FnChkDBNull(row("READONLY"), "String")))
                StrRowHide = LCase(Trim(FnChkDBNull(row("ROWHIDE"), "String")))
                StrClrCtrl = LCase(Trim(FnChkDBNull(row("CLEARCTL"), "String")))
                StrFocusToCtrl = Trim(FnChkDBNull(row("FOCUSTOCTRL"), "String"))
                If CtlID <> "" Then
                    StrBld = StrBld & "FnTaskGroupsProp('" & CtlID & "','" & StrEnabled & "','" & StrVisible & "','" & StrReadOnly & "','" & StrRowHide & "','" & StrClrCtrl & "')" & vbCrLf
                    If StrFocusToCtrl <> "" Then
                        ViewState("FocusToCtrl") = StrFocusToCtrl
                    End If
                End If
                row = Nothing
            Next
            Return StrBld
        Catch
            Throw
        End Try
    End Function
    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet)
        Try
            Dim StrOMTask As String = FnOMTaskGroupsProp(dsFlds)
            If StrOMTask <> "" Then
                If Not (IsStartupScriptRegistered("OMTask")) Then
                    ViewState("OMTaskGroup") = StrOMTask
                    ProcRegStartOMTask(StrOMTask, False)
                Else
                    ViewState("OMTaskGroup") = StrOMTask
                    ProcRegStartOMTask(StrOMTask, True)
                End If
                If ViewState("FocusToCtrl") <> Nothing Then
                    SetFocus(ViewState("FocusToCtrl"))
                End If
            End If
        Catch
            Throw
        End Try
    End Function
    Private Function FnAsgnCaptn(ByRef xmlDoc As System.Xml.XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String
        Try
            Dim Isres As Boolean = False

            If ResValue <> Nothing Then
                Dim strXNodePath As String = "DETAIL/Table[PageCtlName='" & StrName & "']/PageCtlName"
                Dim xNode As System.Xml.XmlNode = xmlDoc.SelectSingleNode(strXNodePath)
                If Not (IsNothing(xNode)) Then
                    Dim xNodeCapTag As System.Xml.XmlNodeList = xNode.ParentNode.SelectNodes("PageCtlCaption")
                    If xNodeCapTag.Count > 0 Then
                        xNodeCapTag.Item(0).InnerText = ResValue
                        Isres = True
                    End If
                End If
            End If
            If Isres = True Then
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
            If FnRtnColValue("evOMSessionValue") <> "" Then
                Dim i As Integer
                Dim StrArrKeyValueTab() As String
                Dim StrArrKeyValuePair() As String
                StrArrKeyValueTab = FnSplit(FnRtnColValue("evOMSessionValue"), ",")
                For i = 0 To StrArrKeyValueTab.Length - 1
                    If StrArrKeyValueTab(i) <> "" Then
                        ReDim StrArrKeyValuePair(2)
                        StrArrKeyValuePair = FnSplit(StrArrKeyValueTab(i), "|")
                        If StrArrKeyValuePair(0) <> "" AndAlso StrArrKeyValuePair.Length > 1 Then
                            Session(StrArrKeyValuePair(0)) = StrArrKeyValuePair(1)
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
            Dim StrArrDynMnuChng() As String
            If IsFrmErrMsg = False Then
                If HDNDynTlBrChange.Value <> "" Then
                    StrArrDynMnuChng = Split(HDNDynTlBrChange.Value, "#")
                    If StrArrDynMnuChng(0) <> ToolTxt.Value Then
                        ViewState("DynTlBar") = HDNDynTlBrChange.Value
                        HDNDynTlBrChange.Value = ""
                    End If
                End If
            Else
                If ViewState("DynTlBar") <> "" Then
                    StrArrDynMnuChng = Split(ViewState("DynTlBar"), "#")
                    If StrArrDynMnuChng(0) = ToolTxt.Value Then
                        HDNDynTlBrChange.Value = ViewState("DynTlBar")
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
            Dim dsGen As DataSet
            Dim intMaxRow As Integer
            Dim strTempOptn As String = "<Select>"
            Dim intCount1 As Integer
            Dim dttable As DataTable
            Dim strTempVal As String = ""

            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            dsGen = objTdll.FnXMLToDS(objOMan.FnRtnListItem(strPurpose, objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)), "")
            If Not (IsNothing(ctrlName.SelectedItem)) Then
                strTempOptn = ctrlName.SelectedItem.Text
                strTempVal = ctrlName.SelectedItem.Value
            End If
            ctrlName.Items.Clear()
            ctrlName.Items.Add(New ListItem("<Select>", ""))
            If dsGen.Tables.Count > 0 Then
                dttable = dsGen.Tables(0)
                If dttable.Rows.Count > 0 Then
                    intMaxRow = dttable.Rows.Count - 1
                    For intCount1 = 0 To intMaxRow
                        If dttable.Columns.Count > 1 Then
                            ctrlName.Items.Add(New ListItem(dttable.Rows(intCount1)(0), dttable.Rows(intCount1)(1)))
                        Else
                            ctrlName.Items.Add(New ListItem(dttable.Rows(intCount1)(0), dttable.Rows(intCount1)(0)))
                        End If
                    Next
                End If
                dttable = Nothing
            End If
            If Not IsNothing(ctrlName.Items.FindByValue(FnChkDBNull(strTempVal, "String"))) Then ctrlName.Items.FindByValue(FnChkDBNull(strTempVal, "String")).Selected = True
        Catch
            Throw
        End Try
    End Function
    Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)
        Try

            Dim intLoop As Integer
            Dim StrArrKeyValuePair() As String
            StrArrKeyValuePair = Split(KeyWords, StrSeperator)
            For intLoop = 3 To StrArrKeyValuePair.Length - 1
                Select Case intLoop
                    Case 3
                        TXTBrID.Text = StrArrKeyValuePair(3).ToString
                    Case 4
                        TXTPrdID.Text = StrArrKeyValuePair(4).ToString

                    Case 5
                        TXTAccountID.Text = StrArrKeyValuePair(5).ToString
                End Select
            Next
            If StrArrKeyValuePair.Length > 2 Then
                Select Case StrArrKeyValuePair(2)
                    Case "C"
                        ToolTxt.Value = StrArrKeyValuePair(2)
                        FnToolbarActions("M", True)
                    Case ""
                        ToolTxt.Value = "Z"
                        FnToolbarActions("Z", True)
                    Case Else
                        ToolTxt.Value = StrArrKeyValuePair(2)
                        FnToolbarActions(ToolTxt.Value, True)
                End Select
            Else
                ToolTxt.Value = "Z"
            End If
        Catch
            Throw
        End Try
    End Function
    Function FnRetSessionVar()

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
    Function FnSaveValues()
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim strRetArr() As String = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strRetArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnSaveValues = strRetArr(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
    Function FnRetValues() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim strRetArr() As String = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strRetArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnRetValues = strRetArr(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try

    End Function
    Public Function FnGetUnauthorised() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim strRetArr() As String = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strRetArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetUnauthorised = strRetArr(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
    Function FnGetHistoryValues() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim strRetArr() As String = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strRetArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetHistoryValues = strRetArr(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
    Function FnGetDraftValues() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim strRetArr() As String = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strRetArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetDraftValues = strRetArr(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
    Function FnDeleteValues() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim strRetArr() As String = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strRetArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnDeleteValues = strRetArr(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Data set"

    ''' <summary>The page's data set: its fields in TBLCONTROL, the hidden values in TBLCONTROLDEF, the OM's control tasks in TBLOMTASK.</summary>
    Function FnInitDataset()
        Try
            dsFlds = New DataSet
            dsFlds.DataSetName = "DETAIL"
            dsFlds.Tables.Add("TBLCONTROL")
            dsFlds.Tables("TBLCONTROL").Rows.Add(dsFlds.Tables("TBLCONTROL").NewRow)
            For Each StrCol As String In New String() {"DBrID", "BrID", "OprBrId", "DPrdID", "PrdID", "DAccountID", "AccountID", "AssetDesc",
                    "DAssetSubCategory", "AssetSubCategory", "HardDiskCapacity", "RamCapacity", "Speed", "DSellerCode", "SellerCode", "AssetType",
                    "InvoiceNo", "InvoiceDate", "DateOfPurchase", "DateOfInstall", "Qty", "PriceForQty", "TotalPrice",
                    "DServiceProvider", "ServiceProvider", "GuranteePeriod", "GuranteeExpDate", "PolicyNo",
                    "DateOfInsurance", "DateOfExpiry", "InsuranceCompanyValue", "InsuranceValue", "PremiumPaid", "DEPRE", "ProvForDepre", "ClosureMode",
                    "ClosureDate", "DOldAcctLink", "OldAcctLink", "SplRmk1", "SplRmk2"}
                dsFlds.Tables("TBLCONTROL").Columns.Add(StrCol, Type.GetType("System.String"))
            Next

            dsFlds.Tables.Add("TBLCONTROLDEF")
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dsFlds.Tables("TBLCONTROLDEF").NewRow)
            For Each StrCol As String In New String() {"HDU_PK_ID", "URL", "DynTlBrChange", "DisableAll"}
                dsFlds.Tables("TBLCONTROLDEF").Columns.Add(StrCol, Type.GetType("System.String"))
            Next

            dsFlds.Tables.Add("TBLOMTASK")
            dsFlds.Tables("TBLOMTASK").Rows.Add(dsFlds.Tables("TBLOMTASK").NewRow)
            For Each StrCol As String In New String() {"CTLID", "ENABLE", "VISIBLE", "READONLY", "ROWHIDE", "CLEARCTL", "FOCUSTOCTRL"}
                dsFlds.Tables("TBLOMTASK").Columns.Add(StrCol, Type.GetType("System.String"))
            Next
        Catch
            Throw
        End Try
    End Function

    Function FnAssignToDataset()
        Try
            Dim orowRO As DataRow
            If dsFlds.Tables("TBLCONTROL").Rows.Count() <= 0 Then dsFlds.Tables("TBLCONTROL").Rows.Add(dsFlds.Tables("TBLCONTROL").NewRow)
            orowRO = dsFlds.Tables("TBLCONTROL").Rows(0)
            orowRO("DBrID") = DTXTBrID.Text.ToString
            orowRO("BrID") = TXTBrID.Text.ToString
            orowRO("OprBrId") = HDNOprBrId.Value.ToString
            orowRO("DPrdID") = DTXTPrdID.Text.ToString
            orowRO("PrdID") = TXTPrdID.Text.ToString
            orowRO("DAccountID") = DTXTAccountID.Text.ToString
            orowRO("AccountID") = TXTAccountID.Text.ToString
            orowRO("AssetDesc") = TXTAssetDesc.Text.ToString
            orowRO("DAssetSubCategory") = DTXTAssetSubCategory.Text.ToString
            orowRO("AssetSubCategory") = TXTAssetSubCategory.Text.ToString
            orowRO("HardDiskCapacity") = TXTHardDiskCapacity.Text.ToString
            orowRO("RamCapacity") = TXTRamCapacity.Text.ToString
            orowRO("Speed") = TXTSpeed.Text.ToString
            orowRO("DSellerCode") = DTXTSellerCode.Text.ToString
            orowRO("SellerCode") = TXTSellerCode.Text.ToString
            orowRO("AssetType") = CBOAssetType.SelectedValue
            orowRO("InvoiceNo") = TXTInvoiceNo.Text.ToString
            orowRO("InvoiceDate") = TTDInvoiceDate.Text.ToString
            orowRO("DateOfPurchase") = TTDDateOfPurchase.Text.ToString
            orowRO("DateOfInstall") = TTDDateOfInstall.Text.ToString
            orowRO("Qty") = TXTQty.Text.ToString
            orowRO("PriceForQty") = TXTPriceForQty.Text.ToString
            orowRO("TotalPrice") = TXTTotalPrice.Text.ToString
            orowRO("DServiceProvider") = DTXTServiceProvider.Text.ToString
            orowRO("ServiceProvider") = TXTServiceProvider.Text.ToString
            orowRO("GuranteePeriod") = TXTGuranteePeriod.Text.ToString
            orowRO("GuranteeExpDate") = TTDGuranteeExpDate.Text.ToString
            orowRO("PolicyNo") = TxtPolicyNo.Text.ToString
            orowRO("DateOfInsurance") = TTDDateOfInsurance.Text.ToString
            orowRO("DateOfExpiry") = TTDDateOfExpiry.Text.ToString
            orowRO("InsuranceCompanyValue") = TxtInsuranceCompanyValue.Text.ToString
            orowRO("InsuranceValue") = TxtInsuranceValue.Text.ToString
            orowRO("PremiumPaid") = TxtPremiumPaid.Text.ToString
            orowRO("DEPRE") = TxtDepre.Text.ToString
            orowRO("ProvForDepre") = TXTProvForDepre.Text.ToString
            orowRO("ClosureMode") = TXTClosureMode.Text.ToString
            orowRO("ClosureDate") = TTDClosureDate.Text.ToString
            orowRO("DOldAcctLink") = DTXTOldAcctLink.Text.ToString
            orowRO("OldAcctLink") = TXTOldAcctLink.Text.ToString
            orowRO("SplRmk1") = objEncoder.Encode(MULSplRmk1.Text.ToString())
            orowRO("SplRmk2") = objEncoder.Encode(MULSplRmk2.Text.ToString())

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count() <= 0 Then dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dsFlds.Tables("TBLCONTROLDEF").NewRow)
            orowRO = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
            orowRO("HDU_PK_ID") = HDN_HDU_PK_ID.Value.ToString
            orowRO("URL") = HDN_URL.Value.ToString
            orowRO("DynTlBrChange") = HDNDynTlBrChange.Value.ToString
            orowRO("DisableAll") = HDNDisableAll.Value.ToString

            If dsFlds.Tables("TBLOMTASK").Rows.Count() <= 0 Then dsFlds.Tables("TBLOMTASK").Rows.Add(dsFlds.Tables("TBLOMTASK").NewRow)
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

            Dim orowRO As DataRow
            If dsFlds.Tables("TBLCONTROL").Rows.Count() <= 0 Then dsFlds.Tables("TBLCONTROL").Rows.Add(dsFlds.Tables("TBLCONTROL").NewRow)
            orowRO = dsFlds.Tables("TBLCONTROL").Rows(0)
            DTXTBrID.Text = CStr(FnChkDBNull(orowRO("DBrID"), "String"))
            TXTBrID.Text = CStr(FnChkDBNull(orowRO("BrID"), "String"))
            HDNOprBrId.Value = CStr(FnChkDBNull(orowRO("OprBrId"), "String"))
            DTXTPrdID.Text = CStr(FnChkDBNull(orowRO("DPrdID"), "String"))
            TXTPrdID.Text = CStr(FnChkDBNull(orowRO("PrdID"), "String"))
            DTXTAccountID.Text = CStr(FnChkDBNull(orowRO("DAccountID"), "String"))
            TXTAccountID.Text = CStr(FnChkDBNull(orowRO("AccountID"), "String"))
            TXTAssetDesc.Text = CStr(FnChkDBNull(orowRO("AssetDesc"), "String"))
            DTXTAssetSubCategory.Text = CStr(FnChkDBNull(orowRO("DAssetSubCategory"), "String"))
            TXTAssetSubCategory.Text = CStr(FnChkDBNull(orowRO("AssetSubCategory"), "String"))
            TXTHardDiskCapacity.Text = CStr(FnChkDBNull(orowRO("HardDiskCapacity"), "String"))
            TXTRamCapacity.Text = CStr(FnChkDBNull(orowRO("RamCapacity"), "String"))
            TXTSpeed.Text = CStr(FnChkDBNull(orowRO("Speed"), "String"))
            DTXTSellerCode.Text = CStr(FnChkDBNull(orowRO("DSellerCode"), "String"))
            TXTSellerCode.Text = CStr(FnChkDBNull(orowRO("SellerCode"), "String"))
            CBOAssetType.ClearSelection()
            CBOAssetType.Items.FindByValue(CStr(FnChkDBNull(orowRO("AssetType"), "String"))).Selected = True
            TXTInvoiceNo.Text = CStr(FnChkDBNull(orowRO("InvoiceNo"), "String"))
            TTDInvoiceDate.Text = CStr(FnChkDBNull(orowRO("InvoiceDate"), "String"))
            TTDDateOfPurchase.Text = CStr(FnChkDBNull(orowRO("DateOfPurchase"), "String"))
            TTDDateOfInstall.Text = CStr(FnChkDBNull(orowRO("DateOfInstall"), "String"))
            TXTQty.Text = CStr(FnChkDBNull(orowRO("Qty"), "String"))
            TXTPriceForQty.Text = CStr(FnChkDBNull(orowRO("PriceForQty"), "String"))
            TXTTotalPrice.Text = CStr(FnChkDBNull(orowRO("TotalPrice"), "String"))
            DTXTServiceProvider.Text = CStr(FnChkDBNull(orowRO("DServiceProvider"), "String"))
            TXTServiceProvider.Text = CStr(FnChkDBNull(orowRO("ServiceProvider"), "String"))
            TXTGuranteePeriod.Text = CStr(FnChkDBNull(orowRO("GuranteePeriod"), "String"))
            TTDGuranteeExpDate.Text = CStr(FnChkDBNull(orowRO("GuranteeExpDate"), "String"))
            TxtPolicyNo.Text = CStr(FnChkDBNull(orowRO("PolicyNo"), "String"))
            TTDDateOfInsurance.Text = CStr(FnChkDBNull(orowRO("DateOfInsurance"), "String"))
            TTDDateOfExpiry.Text = CStr(FnChkDBNull(orowRO("DateOfExpiry"), "String"))
            TxtInsuranceCompanyValue.Text = CStr(FnChkDBNull(orowRO("InsuranceCompanyValue"), "String"))
            TxtInsuranceValue.Text = CStr(FnChkDBNull(orowRO("InsuranceValue"), "String"))
            TxtPremiumPaid.Text = CStr(FnChkDBNull(orowRO("PremiumPaid"), "String"))
            TxtDepre.Text = CStr(FnChkDBNull(orowRO("DEPRE"), "String"))
            TXTProvForDepre.Text = CStr(FnChkDBNull(orowRO("ProvForDepre"), "String"))
            TXTClosureMode.Text = CStr(FnChkDBNull(orowRO("ClosureMode"), "String"))
            TTDClosureDate.Text = CStr(FnChkDBNull(orowRO("ClosureDate"), "String"))
            DTXTOldAcctLink.Text = CStr(FnChkDBNull(orowRO("DOldAcctLink"), "String"))
            TXTOldAcctLink.Text = CStr(FnChkDBNull(orowRO("OldAcctLink"), "String"))
            MULSplRmk1.Text = objEncoder.Decode(CStr(FnChkDBNull(orowRO("SplRmk1"), "String")))
            MULSplRmk2.Text = objEncoder.Decode(CStr(FnChkDBNull(orowRO("SplRmk2"), "String")))

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count() <= 0 Then dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dsFlds.Tables("TBLCONTROLDEF").NewRow)
            orowRO = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
            HDN_HDU_PK_ID.Value = CStr(FnChkDBNull(orowRO("HDU_PK_ID"), "String"))
            HDN_URL.Value = CStr(FnChkDBNull(orowRO("URL"), "String"))
            HDNDynTlBrChange.Value = CStr(FnChkDBNull(orowRO("DynTlBrChange"), "String"))
            HDNDisableAll.Value = CStr(FnChkDBNull(orowRO("DisableAll"), "String"))

            If dsFlds.Tables("TBLOMTASK").Rows.Count() <= 0 Then dsFlds.Tables("TBLOMTASK").Rows.Add(dsFlds.Tables("TBLOMTASK").NewRow)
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

    ''' <summary>The detail fields and the hidden values; the key fields are cleared by FnClearKeyCtls.</summary>
    Function FnClearCtls()
        Try
            HDNOprBrId.Value = ""
            TXTAssetDesc.Text = ""
            DTXTAssetSubCategory.Text = ""
            TXTAssetSubCategory.Text = ""
            TXTHardDiskCapacity.Text = ""
            TXTRamCapacity.Text = ""
            TXTSpeed.Text = ""
            DTXTSellerCode.Text = ""
            TXTSellerCode.Text = ""
            CBOAssetType.ClearSelection()
            TXTInvoiceNo.Text = ""
            TTDInvoiceDate.Text = ""
            TTDDateOfPurchase.Text = ""
            TTDDateOfInstall.Text = ""
            TXTQty.Text = ""
            TXTPriceForQty.Text = ""
            TXTTotalPrice.Text = ""
            DTXTServiceProvider.Text = ""
            TXTServiceProvider.Text = ""
            TXTGuranteePeriod.Text = ""
            TTDGuranteeExpDate.Text = ""
            TxtPolicyNo.Text = ""
            TTDDateOfInsurance.Text = ""
            TTDDateOfExpiry.Text = ""
            TxtInsuranceCompanyValue.Text = ""
            TxtInsuranceValue.Text = ""
            TxtPremiumPaid.Text = ""
            TxtDepre.Text = ""
            TXTProvForDepre.Text = ""
            TXTClosureMode.Text = ""
            TTDClosureDate.Text = ""
            DTXTOldAcctLink.Text = ""
            TXTOldAcctLink.Text = ""
            MULSplRmk1.Text = objEncoder.Decode("")
            MULSplRmk2.Text = objEncoder.Decode("")
            HDN_HDU_PK_ID.Value = ""
            HDN_URL.Value = ""
            HDNDynTlBrChange.Value = ""
            HDNDisableAll.Value = ""
        Catch
            Throw
        End Try
    End Function

    Function FnClearKeyCtls()
        Try
            DTXTPrdID.Text = ""
            TXTPrdID.Text = ""
            DTXTAccountID.Text = ""
            TXTAccountID.Text = ""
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

    Function FnEnableParentFrmCtls(ByVal Enabled As Boolean)
        Try
        Catch
            Throw
        End Try
    End Function

    Function FnFocusToFirstCtl()
        Try
            If TXTAssetSubCategory.Enabled Then SetFocus("TXTAssetSubCategory")
        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Depreciation"

    ''' <summary>The middle tier adds the depreciation typed to the asset's provision for depreciation; the
    ''' page then shows the asset with its new provision.</summary>
    Private Sub BTNDepreciation_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNDepreciation.ServerClick
        Try
            If FnUIEventRtnFuncs("BTNDepreciation", "ServerClick") <> "-1" Then
                Me.ViewState("IsFromEvent") = "True#TxtDepre"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            FnRetriveFromDs()
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region

End Class
