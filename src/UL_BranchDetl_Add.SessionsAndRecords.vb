''' <summary>
''' The page events and record round trips of the branch details screen.
''' </summary>
Partial Public Class UL_BranchDetl_Add
    Inherits System.Web.UI.Page

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Init
        'CODEGEN: REQUIRED BY THE ASP.NET WEB FORM DESIGNER.
        'DO NOT MODIFY THE CODE WITHIN.
        Try
            InitializeComponent()
        Catch objException As Exception
            '""Publishing the exception
            FRW.TTErrorHandler.ExceptionManager.Publish(objException)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, objException)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Dim StrScriptMsg As String
            Dim Retarr() As String
            Dim strScriptLogout As String
            ' Session.Timeout is in minutes and setTimeout wants milliseconds, so a 20 minute
            ' timeout gives 20 * 60 * 1000 = 1200000. The timer restarts on every load, including
            ' postbacks.
            StrScriptMsg = "<script language=javascript> window.setTimeout('FnSessionEnded()'," & (Session.Timeout * 60 * 1000) & ")</script>"
            RegisterStartupScript("SessionExp", StrScriptMsg)
            ' This is registered after the timeout script, so a page with no user id still gets
            ' both scripts. Exit Sub skips everything below, including the final storing of
            ' columns and dataset.
            If Session("evUsrId") = "" Then
                strScriptLogout = "<SCRIPT language='javascript'>FnLinkUp('/UI_login.aspx')</SCRIPT>"
                RegisterStartupScript("Login", strScriptLogout)
                blnSkipPostBackEvents = True
                Exit Sub
            End If
            If Not IsPostBack Then
                FnVerifyChildPage()
                FnInitScrSessions()
            Else
                ' FnVerifyChildPage runs only on the first load, so postbacks must take
                ' IsChildPage from ViewState.
                IsChildPage = CBool(ViewState("IsChildPage"))
            End If
            ''' Use this following block only for creating Menu in the Page
            Session("UNQID") = Session.SessionID
            ' FuncisMnuValid fails whenever Retarr(0) is not "-1", and Retarr(1) then holds the
            ' message. The first denial sets IsFromPostBack and shows the message page. A later
            ' postback with that flag set runs ProcBtnUp instead. Both paths exit before any
            ' dataset or caption setup.
            Retarr = objSecurity.FuncisMnuValid(Session("UNQID"), Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), FnDateTimeStamp(Global_asax.DateFormat), Session("evBrId"), Session("evJobRole"), StrErrMsg)
            If Retarr(0) <> "-1" Then
                If Me.ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                Else
                    ViewState("IsFromPostBack") = "True"
                    StrRtnErrMsg = Retarr(1)
                    FnShowMsgPage("PB")
                    blnSkipPostBackEvents = True
                End If
                Exit Sub
            End If
            If ((Session("evScrType") <> Nothing) And (Trim(Session("evScrType")) <> "")) Then
                Me.ViewState("ScrType") = Trim(Session("evScrType"))
                Session("evScrType") = ""
                HdnScrType.Value = Trim(Me.ViewState("ScrType"))
            End If
            GetEntColFrmStorage()
            ProcRefreshSessions()
            If Not IsPostBack Then
                ' Both buttons start hidden. Only a non-"V" operation shows one again: BtnParent
                ' for a child page, BtnClose otherwise.
                If Not IsChildPage Then BtnParent.Visible = False
                BtnClose.Visible = False
                ' An operation tag starting with "V" reuses the dataset already held in session
                ' instead of building a new one.
                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    FnInitDataset()
                    procInitEntVar()
                Else
                    GetDsfldsFrmSession()
                End If
                ProcAsgnEntValues()
                ' Captions are filled in before the XML is stored. ViewState keeps caption and
                ' schema so postbacks restore objOMan without rebuilding them.
                StrXmlCaption = FnXMLforCaption()
                Dim objCapXml As New XmlDocument
                objCapXml.LoadXml(StrXmlCaption)
                ProcAsgnValToCaptn(objCapXml)
                StrXmlCaption = objCapXml.InnerXml
                objOMan.ScrXmlCaption = StrXmlCaption
                Me.ViewState("StrXmlCaption") = StrXmlCaption
                StrDetXmlSchema = dsFlds.GetXmlSchema()
                objOMan.ScrXmlSchema = StrDetXmlSchema
                Me.ViewState("StrDetXmlSchema") = StrDetXmlSchema
                objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "PageLoad")

                If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    ProcViewPgOpenAction()
                End If
                If Not Session("BtnTriggered") Is Nothing Then
                    If Session("BtnTriggered") = "btnGetIt" Then
                        Session.Remove("BtnTriggered")
                        FnGetItAction()
                    ElseIf (Session("BtnTriggered") = "BtnParent") Or (Session("BtnTriggered") = "BtnUp") Then
                        Session.Remove("BtnTriggered")
                        Session.Remove("PrntIDs")
                        Dim PrntTlBarAXN As String
                        ' Part 2 of the hidden query value prefixes the parent's session keys. If
                        ' the parent left no toolbar action, Exit Sub also skips the storing at
                        ' the end of the load.
                        PrntTlBarAXN = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN")
                        If PrntTlBarAXN = "" Then Exit Sub
                        FnChangeColValues("evOprtnTag", PrntTlBarAXN)
                        GetEntColFrmStorage()
                        GetDsfldsFrmSession()
                        ' Session("Dsflds") briefly carries the parent's dataset. It is read back
                        ' into dsFlds after the toolbar action and removed, so FnRetriveFromDs
                        ' runs once on the executed state and once on the parent's dataset.
                        Session("Dsflds") = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "Dsflds")
                        FnExecuteTask()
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
                        ' An empty toolbar value or "Z" means no pending action, so the screen is
                        ' reset through the cancel action.
                        If ((ToolTxt.Value = "Z") Or (ToolTxt.Value = "")) Then
                            ProcCancelAction()
                        End If
                    End If
                    Dim arrPageInitFuncs
                    arrPageInitFuncs = FnPageInitFuncs()
                    ' FnPageInitFuncs returns "-1" on success. Any other value shows the message
                    ' page for the current operation letter and stops loading.
                    If arrPageInitFuncs <> "-1" Then
                        ViewState("IsFromPostBack") = "True"
                        FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1))
                        Exit Sub
                    End If
                    FnRetriveFromDs()
                    ' The current toolbar value goes in front with a "#" separator; "A" before "X"
                    ' gives "A#X".
                    HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value

                    Me.ViewState("DefaultOMTask") = Me.ViewState("OMTaskGroup")
                End If

            Else
                StrDetXmlSchema = CStr(Me.ViewState("StrDetXmlSchema"))
                StrXmlCaption = CStr(Me.ViewState("StrXmlCaption"))
                objOMan.ScrXmlCaption = StrXmlCaption
                objOMan.ScrXmlSchema = StrDetXmlSchema
                GetEntColFrmStorage()
                GetDsfldsFrmSession()
            End If
            ' Every load that gets this far saves the entity columns and dataset, so the next
            ' postback reads the latest values through GetEntColFrmStorage and
            ' GetDsfldsFrmSession.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()

        Catch ex As Exception
            '''Publishing the exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            ' Response.Redirect ends the request, so the error text reaches the error page only
            ' through Session("TTErrMsg").
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private blnSkipPostBackEvents As Boolean = False
    Protected Overrides Sub RaisePostBackEvent(ByVal sourceControl As System.Web.UI.IPostBackEventHandler, ByVal eventArgument As String)
        If blnSkipPostBackEvents Then Exit Sub
        MyBase.RaisePostBackEvent(sourceControl, eventArgument)
    End Sub

    Private Function FnInitScrSessions()
        Try
            ' Keep the old value before it is rebuilt. Each segment not given in the query string
            ' is taken from the previous value, so MID|SCR|MPT|ACR survives postbacks without a
            ' query string.
            Dim strVal As String = HdnPageQryStrVal.Value
            If Not (Request.QueryString("MID") = "") Then
                HdnPageQryStrVal.Value = Request.QueryString("MID") & "|"
            Else
                HdnPageQryStrVal.Value = FnRetPageHdnVal(strVal, 1) & "|"
            End If
            If Not (Request.QueryString("SCR") = "") Then
                HdnPageQryStrVal.Value &= Request.QueryString("SCR") & "|"
            Else
                HdnPageQryStrVal.Value &= FnRetPageHdnVal(strVal, 2) & "|"
            End If
            If Not (Request.QueryString("MPT") = "") Then
                HdnPageQryStrVal.Value &= Request.QueryString("MPT") & "|"
            Else
                HdnPageQryStrVal.Value &= FnRetPageHdnVal(strVal, 3) & "|"
            End If
            If Not (Request.QueryString("ACR") = "") Then
                HdnPageQryStrVal.Value &= Request.QueryString("ACR")
            Else
                HdnPageQryStrVal.Value &= FnRetPageHdnVal(strVal, 4)
            End If
            ' HdnStrTag keeps its previous value when the ACR segment is empty.
            If Not (FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) = "") Then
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

    Public Function FnChkDBNull(ByVal strValue As Object, ByVal StrType As Object)
        'For Checking the Db null Value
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
            ' CR/LF are removed anywhere in the value, not only at the ends. "AB" & vbCrLf & "CD"
            ' becomes "ABCD". Numeric DBNull comes back as "0".
            strValue = Replace(strValue, Chr(13) & Chr(10), "")
            strValue = Replace(strValue, Chr(13), "")
            strValue = Replace(strValue, Chr(10), "")
            Return Trim(strValue)
        Catch
            Throw
        End Try
    End Function

    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet)
        Try
            Dim strscript As String
            strscript = FnOMTaskGroupsProp(dsFlds)
            ' FnOMTaskGroupsProp returns Nothing when no row has a CTLID, and VB treats Nothing as
            ' equal to "", so that case registers no script.
            If Not (strscript = "") Then
                ' Both branches store the script. The flag tells ProcRegStartOMTask whether
                ' "OMTask" is already registered.
                If Not (IsStartupScriptRegistered("OMTask")) Then
                    ViewState("OMTaskGroup") = strscript
                    ProcRegStartOMTask(strscript, False)
                Else
                    ViewState("OMTaskGroup") = strscript
                    ProcRegStartOMTask(strscript, True)
                End If
                ' FocusToCtrl is never cleared, so a focus target stored on an earlier postback is
                ' applied again when the current rows name none.
                If ViewState("FocusToCtrl") <> Nothing Then
                    SetFocus(ViewState("FocusToCtrl"))
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String
        Dim StrRetValue As String
        Dim i As Integer
        Dim ctlId As String
        Dim enableFlag As String
        Dim visibleFlag As String
        Dim readOnlyFlg As String
        Dim rowhide As String
        Dim strClearCtrl As String
        Dim strFocusCtrl As String
        Try
            For i = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                Dim dr As DataRow
                dr = dsFlds.Tables("TBLOMTASK").Rows(i)
                ctlId = ""
                ctlId = Trim(FnChkDBNull(dr("CTLID"), "String"))
                enableFlag = Trim(LCase(FnChkDBNull(dr("ENABLE"), "String")))
                visibleFlag = Trim(LCase(FnChkDBNull(dr("VISIBLE"), "String")))
                readOnlyFlg = Trim(LCase(FnChkDBNull(dr("READONLY"), "String")))
                rowhide = Trim(LCase(FnChkDBNull(dr("ROWHIDE"), "String")))
                strClearCtrl = Trim(LCase(FnChkDBNull(dr("CLEARCTL"), "String")))
                strFocusCtrl = Trim(FnChkDBNull(dr("FOCUSTOCTRL"), "String"))
                ' Rows with a blank CTLID are skipped, including their FOCUSTOCTRL. When several
                ' rows name a focus control, the last one wins. The flags are lowercased, but the
                ' focus control name keeps its case.
                If Not (ctlId = "") Then
                    StrRetValue &= "FnTaskGroupsProp('" & ctlId & "','" & enableFlag & "','" & visibleFlag & "','" & readOnlyFlg & "','" & rowhide & "','" & strClearCtrl & "')" & vbCrLf
                    If Not (strFocusCtrl = "") Then
                        ViewState("FocusToCtrl") = strFocusCtrl
                    End If
                End If
                dr = Nothing
            Next
            Return StrRetValue

        Catch
            Throw
        End Try
    End Function

    Private Function FnAssgnSessValFrmOM()
        Dim StrSess() As String
        Dim StrSessId() As String
        Dim i As Integer
        Dim Cntr As Integer
        Try
            If Not FnRtnColValue("evOMSessionValue") = "" Then
                StrSess = FnSplit(FnRtnColValue("evOMSessionValue"), ",")
                Cntr = StrSess.Length - 1
                For i = 0 To Cntr
                    If Not StrSess(i) = "" Then
                        ReDim StrSessId(2)
                        ' Split replaces the ReDim array. An entry without "|" is skipped, and
                        ' text after a second "|" is dropped. Example:
                        ' "BR|001,AC|123" sets Session("BR")="001" and Session("AC")="123".
                        StrSessId = FnSplit(StrSess(i), "|")
                        If Not StrSessId(0) = "" AndAlso StrSessId.Length > 1 Then
                            Session(StrSessId(0)) = StrSessId(1)
                        End If
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        Try
            If IsFrmErrMsg = False Then
                If Not HDNDynTlBrChange.Value = "" Then
                    Dim StrVal() As String = Split(HDNDynTlBrChange.Value, "#")
                    ' Normal pass: a pending change for a different action than the current
                    ' toolbar action is parked in ViewState and the hidden field is cleared.
                    If Not StrVal(0) = ToolTxt.Value Then
                        ViewState("DynTlBar") = HDNDynTlBrChange.Value
                        HDNDynTlBrChange.Value = ""
                    End If
                End If
            Else
                ' Error pass: the parked change is put back only when its action matches the
                ' current toolbar action. An empty or missing value skips this.
                If ViewState("DynTlBar") <> "" Then
                    Dim StrVal() As String = Split(ViewState("DynTlBar"), "#")
                    If StrVal(0) = ToolTxt.Value Then
                        HDNDynTlBrChange.Value = ViewState("DynTlBar")
                        ViewState("DynTlBar") = ""
                    End If
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    Public Function FnSaveValues()
        Dim strValueArr() As String
        Try
            ' Control values must be copied into the dataset before serializing, or the request
            ' carries stale fields. The reply (element 1) is loaded back before FnExecuteTask, so
            ' the tasks see the returned data. Element 0 is returned.
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            strValueArr = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strValueArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnSaveValues = strValueArr(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    Public Function FnRetValues() As String
        Dim strValueArr() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            strValueArr = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strValueArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnRetValues = strValueArr(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    Public Function FnGetUnauthorised() As String
        Dim strValueArr() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ' This is the same FnFetchFrmDB call as FnRetValues and the history and draft fetches.
            ' Nothing in this method itself selects the record kind.
            strValueArr = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strValueArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetUnauthorised = strValueArr(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    Public Function FnGetHistoryValues() As String
        Dim strValueArr() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            strValueArr = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strValueArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetHistoryValues = strValueArr(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    Public Function FnGetDraftValues() As String
        Dim strValueArr() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            strValueArr = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strValueArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetDraftValues = strValueArr(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    Public Function FnDeleteValues() As String
        Dim strValueArr() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            strValueArr = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strValueArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnDeleteValues = strValueArr(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    Public Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True)
        'Do not change this code
        Try
            ' A child page always locks every parent form control. Otherwise parent key controls
            ' take the opposite state of the non-key ones, so key and non-key fields are never
            ' editable together.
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
            ' Focus follows whichever group was just enabled.
            If IsSetFocus Then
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

    Function FnExecuteValues()
        Try
            FnAssignToDataset()
            ' The stamp is the date in Global_asax.DateFormat, two spaces, then the time of day,
            ' e.g. "<date>  14:05:09.1234567".
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim SaveXml() As String
            ' FnAssignToDataset must run first so the serialised XML holds the current control
            ' values. SaveXml(0) is the value returned to the caller and SaveXml(1) is the dataset
            ' XML.
            SaveXml = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            ' The returned XML is loaded back into dsFlds before FnExecuteTask runs. That order
            ' matters because FnExecuteTask reads evTaskName from the dataset, so reversing it
            ' would run the previous request's tasks.
            objXmlMsg.FuncGetXMLString(SaveXml(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnExecuteValues = SaveXml(0)
            'Execute the Task Available in the TaskGroup
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function

    Function FnPrintValues()
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim SaveXml() As String
            ' This is the same round trip as FnExecuteValues, so printing also sends the entries
            ' through FnSetToDB.
            SaveXml = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(SaveXml(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPrintValues = SaveXml(0)
            'Execute the Task Available in the TaskGroup
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function

    Public Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        Dim SaveXml() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ' CtlName and EventName go to the business layer with the data so it can apply the
            ' change handling for that field.
            SaveXml = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride)
            objXmlMsg.FuncGetXMLString(SaveXml(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnUIEventRtnFuncs = SaveXml(0)
            'Execute the Task Available in the TaskGroup
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function

    Public Function FnPageInitFuncs() As String
        Dim SaveXml() As String
        Try
            ' Page initialisation builds the dataset with FnInitDataset rather than
            ' FnAssignToDataset, so no control values are read.
            FnInitDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            SaveXml = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(SaveXml(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPageInitFuncs = SaveXml(0)
            'Execute the Task Available in the TaskGroup
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function

    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        'This Function Splits the Task Group String and Fills Them in a Dataset
        Dim i As Integer
        Dim IntTskCount As Integer
        Dim TmpArr() As String
        Try
            ' Each "|"-separated name becomes one task. For example, "Close|Reload" with FnName
            ' "FnExecuteTasks" gives "FnExecuteTasks('Close');FnExecuteTasks('Reload');". A
            ' trailing "|" adds a call with an empty name.
            TmpArr = Split(Value, "|")
            'Cycle into the Split String and Populate the Dataset
            IntTskCount = (TmpArr.Length - 1)
            For i = 0 To IntTskCount
                If FnName <> "" Then
                    ' The function result starts as Nothing, which VB concatenation treats as an
                    ' empty string.
                    FnSplitTaskGrp = FnSplitTaskGrp + FnName + "('" + TmpArr(i) + "');"
                Else
                    'Execute the Client Side Tasks that are available as tasks 
                    'CLose,ReLoad are examples
                    Call FnExeCuteServerTasks(TmpArr(i))
                End If
            Next
        Catch
            Throw
        End Try
    End Function

    Private Function FnGetItAction()
        Try
            Dim StrScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            ' Both session entries, keyed by the SCR segment, must exist. The parent's toolbar
            ' action is recorded as evOprtnTag before the key fields and toolbar are loaded.
            If Not (Session(StrScrId & "PrntTlBarAXN") Is Nothing) Then
                If Not (Session(StrScrId & "CALLED") Is Nothing) Then
                    FnChangeColValues("evOprtnTag", Session(StrScrId & "PrntTlBarAXN"), False)
                    ProcRetKeyFldValFrmSes(Session(StrScrId & "CALLED"))
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    Public Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)
        Try
            Dim StrKeyWords() As String
            StrKeyWords = Split(KeyWords, StrSeperator)
            Dim Cntr As Integer = StrKeyWords.Length - 1
            Dim i As Integer
            ' Only segments that are present are read. Segment 3 is the branch.
            For i = 3 To Cntr
                Select Case i
                    Case 3
                        TXTBrID.Text = StrKeyWords(3).ToString
                End Select
            Next
            If StrKeyWords.Length > 2 Then
                Dim StrTempVal As String = StrKeyWords(2)
                Select Case StrTempVal
                    ' Action "C" is shown on the toolbar as "C", but the toolbar action performed
                    ' is "M".
                    Case "C"
                        ToolTxt.Value = StrKeyWords(2)
                        FnToolbarActions("M", True)
                    Case ""
                        ToolTxt.Value = "Z"
                        FnToolbarActions("Z", True)
                    Case Else
                        ToolTxt.Value = StrKeyWords(2)
                        FnToolbarActions(ToolTxt.Value, True)
                End Select
            Else
                ' Fewer than three segments set "Z" without calling FnToolbarActions.
                ToolTxt.Value = "Z"
            End If
        Catch
            Throw
        End Try
    End Function

    Public Function FnAsgnSessionVar()
        Try
            If ViewState("OprtnTagTemp") <> Nothing Then
                ' The temporary tag takes precedence over evOprtnTag. Only the first character is
                ' kept, and "G" is passed to the parent as "N". Example: "GX" gives "N", "MX"
                ' gives "M".
                If Left(ViewState("OprtnTagTemp"), 1) = "G" Then
                    Session("ParentPgAction") = "N"
                Else
                    Session("ParentPgAction") = Left(ViewState("OprtnTagTemp"), 1)
                End If
            Else
                If Left(FnRtnColValue("evOprtnTag"), 1) = "G" Then
                    Session("ParentPgAction") = "N"
                Else
                    Session("ParentPgAction") = Left(FnRtnColValue("evOprtnTag"), 1)
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    Public Function FnRetSessionVar()
        Try
            ' A view-type screen always shows "V", whatever the parent's action was. The dataset
            ' is then refreshed with the new tag.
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

    Private Function FnSplit(ByVal Value As String, ByVal Splitter As String) As String()
        Try
            Return Split(Value, Splitter)
        Catch
            Throw
        End Try
    End Function

End Class
