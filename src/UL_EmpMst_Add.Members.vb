' Page events, the data set and the middle-tier calls of the employee master screen.
Partial Public Class UL_EmpMst_Add
    Inherits System.Web.UI.Page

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

    Private Sub btnHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHidden.ServerClick
        Dim objVal As Object
        Dim strSpl As String
        Try
            btnHidden.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            objVal = FnUIEventRtnFuncs("btnHidden", "ServerClick")
            If objVal <> "-1" Then
                ViewState("IsFromEvent") = "True" & "#" & "btnHidden"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
            Else
                FnRetriveFromDs()
                FnAssgnSessValFrmOM()
                If FnRtnColValue("evOMSplValue") <> "" Then
                    strSpl = FnRtnColValue("evOMSplValue")
                    RegisterStartupScript("btnHidden", strSpl)
                End If
            End If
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

    Private Sub ADDEmpResadd_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ADDEmpResadd.ServerClick
        Try
            HDNADDHDN.Value = FnChangeAttrib(HDNADDHDN.Value)
            If ToolTxt.Value = "V" Or ToolTxt.Value = "U" Or ToolTxt.Value = "H" Then
                HDNADDREADHDN.Value = "Y"
            Else
                HDNADDREADHDN.Value = ""
            End If
            Dim StrScript As String
            StrScript = "<script language='javascript'>var objAdd=new Object(); var argobject=new Object();argobject.strtag=document.getElementById('HDNADDREADHDN').value; argobject.str=document.getElementById('HDNADDHDN').value; objAdd=window.showModalDialog('/Includes/UL_Address.aspx',argobject, 'dialogHeight: 270px; dialogWidth: 600px;edge: Sunken;directories=no;center: Yes;help: no;scrollbars=no; resizable: No; status: no;toolbar=no;menubar=no;location=no; modal=yes;titlebar=no;');document.getElementById('HDNADDHDN').value=objAdd.str;document.getElementById('ADDEmpResadd').focus();</script>"
            RegisterStartupScript("Address", StrScript)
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

    Private Function FnAssgnSessValFrmOM()
        Try
            If FnRtnColValue("evOMSessionValue") <> "" Then
                Dim y As Integer
                Dim StrRows() As String
                Dim StrCols() As String
                StrRows = FnSplit(FnRtnColValue("evOMSessionValue"), ",")
                For y = 0 To StrRows.Length - 1
                    If StrRows(y) <> "" Then
                        StrCols = FnSplit(StrRows(y), "|")
                        If StrCols(0) <> "" AndAlso StrCols.Length > 1 Then
                            Session(StrCols(0)) = StrCols(1)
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
            Return (Split(Value, Splitter))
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

    Private Function FnChangeAttrib(ByVal HdnCtlXml As String) As String
        Try
            If Not Trim(HdnCtlXml) = "" Then
                Dim objDS As New DataSet
                Dim objCustCol As DataColumn
                objDS = objTdll.FnXMLToDS(HdnCtlXml, "")
                For Each objCustCol In objDS.Tables(0).Columns
                    objCustCol.ColumnMapping = MappingType.Element
                Next
                HdnCtlXml = objDS.Tables(0).DataSet.GetXml
            Else
                HdnCtlXml = ""
            End If
            Return HdnCtlXml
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
                        CBOEmpType.Text = strKeyWords(3).ToString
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

            dsFlds.Tables.Add("SAM_tEmpMaster")
            Dim TDR As DataRow
            Dim TDT As DataColumnCollection
            TDR = dsFlds.Tables("SAM_tEmpMaster").NewRow
            dsFlds.Tables("SAM_tEmpMaster").Rows.Add(TDR)
            TDT = dsFlds.Tables("SAM_tEmpMaster").Columns
            With TDT
                .Add("EmpType", System.Type.GetType("System.String"))
                .Add("EmpNo", System.Type.GetType("System.String"))
                .Add("EmpName", System.Type.GetType("System.String"))
                .Add("DBranchID", System.Type.GetType("System.String"))
                .Add("BranchID", System.Type.GetType("System.String"))
                .Add("EmpSex", System.Type.GetType("System.String"))
                .Add("EmpDOB", System.Type.GetType("System.String"))
                .Add("EmpCast", System.Type.GetType("System.String"))
                .Add("NameCaste", System.Type.GetType("System.String"))
                .Add("EmpDesig", System.Type.GetType("System.String"))
                .Add("EmpRelign", System.Type.GetType("System.String"))
                .Add("Nation", System.Type.GetType("System.String"))
                .Add("EmpBld", System.Type.GetType("System.String"))
                .Add("WheRep", System.Type.GetType("System.String"))
                .Add("DomisalPla", System.Type.GetType("System.String"))
                .Add("RepDT", System.Type.GetType("System.String"))
                .Add("WheMarr", System.Type.GetType("System.String"))
                .Add("DTMarr", System.Type.GetType("System.String"))
                .Add("EmpDOJ", System.Type.GetType("System.String"))
                .Add("BnkRelNme", System.Type.GetType("System.String"))
                .Add("BnkGen", System.Type.GetType("System.String"))
                .Add("DTPromtion", System.Type.GetType("System.String"))
                .Add("Course", System.Type.GetType("System.String"))
                .Add("CourDesc", System.Type.GetType("System.String"))
                .Add("Place", System.Type.GetType("System.String"))
                .Add("Unversty", System.Type.GetType("System.String"))
                .Add("FrmDT", System.Type.GetType("System.String"))
                .Add("ToDT", System.Type.GetType("System.String"))
                .Add("YrPass", System.Type.GetType("System.String"))
                .Add("ClsObt", System.Type.GetType("System.String"))
                .Add("IsTech", System.Type.GetType("System.String"))
                .Add("IsProf", System.Type.GetType("System.String"))
                .Add("FamNam", System.Type.GetType("System.String"))
                .Add("FamRelation", System.Type.GetType("System.String"))
                .Add("FamDOB", System.Type.GetType("System.String"))
                .Add("FamSex", System.Type.GetType("System.String"))
                .Add("FamSpouse", System.Type.GetType("System.String"))
                .Add("FamIsEmp", System.Type.GetType("System.String"))
                .Add("FamOccu", System.Type.GetType("System.String"))
                .Add("FamDesig", System.Type.GetType("System.String"))
                .Add("FamComNam", System.Type.GetType("System.String"))
                .Add("FamAnnuInc", System.Type.GetType("System.String"))
                .Add("FamDOJOrg", System.Type.GetType("System.String"))
                .Add("FamWheTrans", System.Type.GetType("System.String"))
                .Add("Lang", System.Type.GetType("System.String"))
                .Add("Langsp", System.Type.GetType("System.String"))
                .Add("LangRd", System.Type.GetType("System.String"))
                .Add("LangWt", System.Type.GetType("System.String"))
                .Add("RelaBank", System.Type.GetType("System.String"))
                .Add("BnkSplCat", System.Type.GetType("System.String"))
                .Add("PFNo", System.Type.GetType("System.String"))
                .Add("PANNo", System.Type.GetType("System.String"))
                .Add("SBNO", System.Type.GetType("System.String"))
            End With

            dsFlds.Tables.Add("TBLCONTROL")
            Dim TCR As DataRow
            Dim TCT As DataColumnCollection
            TCR = dsFlds.Tables("TBLCONTROL").NewRow
            dsFlds.Tables("TBLCONTROL").Rows.Add(TCR)
            TCT = dsFlds.Tables("TBLCONTROL").Columns
            With TCT
                .Add("Autonum", System.Type.GetType("System.String"))
                .Add("ADDHDN", System.Type.GetType("System.String"))
                .Add("ADDREADHDN", System.Type.GetType("System.String"))
                .Add("EmpResadd", System.Type.GetType("System.String"))
                .Add("FamComAdd", System.Type.GetType("System.String"))
                .Add("GrdQulification_GrdXml", System.Type.GetType("System.String"))
                .Add("GrdQulification_TotXml", System.Type.GetType("System.String"))
                .Add("GrdQulification_DelRows", System.Type.GetType("System.String"))
                .Add("GrdQulification_GridRecCnt", System.Type.GetType("System.Int32"))
                .Add("GrdFamily_GrdXml", System.Type.GetType("System.String"))
                .Add("GrdFamily_TotXml", System.Type.GetType("System.String"))
                .Add("GrdFamily_DelRows", System.Type.GetType("System.String"))
                .Add("GrdFamily_GridRecCnt", System.Type.GetType("System.Int32"))
                .Add("GrdLang_GrdXml", System.Type.GetType("System.String"))
                .Add("GrdLang_TotXml", System.Type.GetType("System.String"))
                .Add("GrdLang_DelRows", System.Type.GetType("System.String"))
                .Add("GrdLang_GridRecCnt", System.Type.GetType("System.Int32"))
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
            If dsFlds.Tables("SAM_tEmpMaster").Rows.Count <= 0 Then
                dsFlds.Tables("SAM_tEmpMaster").Rows.Add(dsFlds.Tables("SAM_tEmpMaster").NewRow)
            End If
            With dsFlds.Tables("SAM_tEmpMaster").Rows(0)
                .Item("EmpType") = CBOEmpType.SelectedItem.Value.ToString
                .Item("EmpNo") = TXTEmpNo.Text.ToString
                .Item("EmpName") = TXTEmpName.Text.ToString
                .Item("DBranchID") = DTXTBranchID.Text.ToString
                .Item("BranchID") = TXTBranchID.Text.ToString
                .Item("EmpSex") = CBOEmpSex.SelectedItem.Value.ToString
                .Item("EmpDOB") = TTDEmpDOB.Text.ToString
                .Item("EmpCast") = CBOEmpCast.SelectedItem.Value.ToString
                .Item("NameCaste") = TXTNameCaste.Text.ToString
                .Item("EmpDesig") = CBOEmpDesig.SelectedItem.Value.ToString
                .Item("EmpRelign") = CBOEmpRelign.SelectedItem.Value.ToString
                .Item("Nation") = CBONation.SelectedItem.Value.ToString
                .Item("EmpBld") = CBOEmpBld.SelectedItem.Value.ToString
                .Item("WheRep") = CBOWheRep.SelectedItem.Value.ToString
                .Item("DomisalPla") = TXTDomisalPla.Text.ToString
                .Item("RepDT") = TTDRepDT.Text.ToString
                .Item("WheMarr") = CBOWheMarr.SelectedItem.Value.ToString
                .Item("DTMarr") = TTDDTMarr.Text.ToString
                .Item("EmpDOJ") = TTDEmpDOJ.Text.ToString
                .Item("BnkRelNme") = TXTBnkRelNme.Text.ToString
                .Item("BnkGen") = CBOBnkGen.SelectedItem.Value.ToString
                .Item("DTPromtion") = TTDDTPromtion.Text.ToString
                .Item("Course") = TXTCourse.Text.ToString
                .Item("CourDesc") = TXTCourDesc.Text.ToString
                .Item("Place") = TXTPlace.Text.ToString
                .Item("Unversty") = TXTUnversty.Text.ToString
                .Item("FrmDT") = TTDFrmDT.Text.ToString
                .Item("ToDT") = TTDToDT.Text.ToString
                .Item("YrPass") = TXTYrPass.Text.ToString
                .Item("ClsObt") = TXTClsObt.Text.ToString
                .Item("IsTech") = CBOIsTech.SelectedItem.Value.ToString
                .Item("IsProf") = CBOIsProf.SelectedItem.Value.ToString
                .Item("FamNam") = TXTFamNam.Text.ToString
                .Item("FamRelation") = CBOFamRelation.SelectedItem.Value.ToString
                .Item("FamDOB") = TTDFamDOB.Text.ToString
                .Item("FamSex") = CBOFamSex.SelectedItem.Value.ToString
                .Item("FamSpouse") = CBOFamSpouse.SelectedItem.Value.ToString
                .Item("FamIsEmp") = CBOFamIsEmp.SelectedItem.Value.ToString
                .Item("FamOccu") = TXTFamOccu.Text.ToString
                .Item("FamDesig") = TXTFamDesig.Text.ToString
                .Item("FamComNam") = TXTFamComNam.Text.ToString
                .Item("FamAnnuInc") = TXTFamAnnuInc.Text.ToString
                .Item("FamDOJOrg") = TTDFamDOJOrg.Text.ToString
                .Item("FamWheTrans") = CBOFamWheTrans.SelectedItem.Value.ToString
                .Item("Lang") = CBOLang.SelectedItem.Value.ToString
                .Item("Langsp") = CBOLangsp.SelectedItem.Value.ToString
                .Item("LangRd") = CBOLangRd.SelectedItem.Value.ToString
                .Item("LangWt") = CBOLangWt.SelectedItem.Value.ToString
                .Item("RelaBank") = CBORelaBank.SelectedItem.Value.ToString
                .Item("BnkSplCat") = CBOBnkSplCat.SelectedItem.Value.ToString
                .Item("PFNo") = TXTPFNo.Text.ToString
                .Item("PANNo") = TXTPANNo.Text.ToString
                .Item("SBNO") = TXTSBNO.Text.ToString
            End With

            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                dsFlds.Tables("TBLCONTROL").Rows.Add(dsFlds.Tables("TBLCONTROL").NewRow)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("Autonum") = HDNAutonum.Value.ToString
                .Item("ADDHDN") = HDNADDHDN.Value.ToString
                .Item("ADDREADHDN") = HDNADDREADHDN.Value.ToString
                .Item("EmpResadd") = HDNADDHDN.Value.ToString
                .Item("FamComAdd") = TXTFamComAdd.Text.ToString
                .Item("GrdQulification_GrdXml") = GRDGrdQulification.GetGridXml
                .Item("GrdQulification_TotXml") = GRDGrdQulification.GetTotXml
                .Item("GrdQulification_DelRows") = GRDGrdQulification.GetDelRows
                .Item("GrdQulification_GridRecCnt") = GRDGrdQulification.GetRecCnt
                .Item("GrdFamily_GrdXml") = GRDGrdFamily.GetGridXml
                .Item("GrdFamily_TotXml") = GRDGrdFamily.GetTotXml
                .Item("GrdFamily_DelRows") = GRDGrdFamily.GetDelRows
                .Item("GrdFamily_GridRecCnt") = GRDGrdFamily.GetRecCnt
                .Item("GrdLang_GrdXml") = GRDGrdLang.GetGridXml
                .Item("GrdLang_TotXml") = GRDGrdLang.GetTotXml
                .Item("GrdLang_DelRows") = GRDGrdLang.GetDelRows
                .Item("GrdLang_GridRecCnt") = GRDGrdLang.GetRecCnt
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

End Class
