''' <summary>
''' The page events, toolbar steps, data set and record round trips of the loan re-validation screen.
''' </summary>
Partial Public Class UL_LON_ReVal
    Inherits System.Web.UI.Page

    ''' <summary>Serialises the page's data set updates within the application (one at a time).</summary>
    Private Shared ReadOnly SAMSessMutex As New System.Threading.Mutex()

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Dim strSessExp As String
            Dim strSessioMsg As String
            ' Session.Timeout is in minutes, so it is scaled to milliseconds for setTimeout. For
            ' example, 20 minutes gives 20 * 60 * 1000 = 1,200,000 ms.
            strSessioMsg = "<script language=javascript> window.setTimeout('FnSessionEnded()'," & Session.Timeout * 60 * 1000 & ")</script>"
            RegisterStartupScript("SessionExp", strSessioMsg)
            Txtupdated.Text = Session("evUsrId")
            Txtupdatedon.Text = Session("evBusnsDt")
            ' With no user in session, only the login redirect script is registered and the rest
            ' of the load is skipped.
            If Session("evUsrId") = "" Then
                strSessExp = "<SCRIPT language='javascript'>FnLinkUp('/UI_login.aspx')</SCRIPT>"
                RegisterStartupScript("Login", strSessExp)

                blnSkipPostBackEvents = True
                Exit Sub
            End If

            If Not IsPostBack Then
                FnVerifyChildPage()
                FnInitScrSessions()
            Else
                ' Page fields are cleared in Page_Unload, so on postback the child-page flag has
                ' to come back from ViewState.
                IsChildPage = ViewState("IsChildPage")
            End If
            Session("UNQID") = Session.SessionID

            ' The first element is "-1" when menu access is allowed, and the second element
            ' carries the message otherwise.
            Dim strMenuValid() As String = objSecurity.FuncisMnuValid(Session("UNQID"), Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), FnDateTimeStamp(Global_asax.DateFormat), Session("evBrId"), Session("evJobRole"), StrErrMsg)
            If strMenuValid(0) <> "-1" Then
                ' The first refusal shows the message page and sets IsFromPostBack. The next pass
                ' through here, or the confirmation in btnHdnErrMsg, then goes up through
                ' ProcBtnUp instead of showing the message again.
                If ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    Exit Sub
                Else
                    ViewState("IsFromPostBack") = "True"
                    StrRtnErrMsg = strMenuValid(1)
                    FnShowMsgPage("PB", False)
                    blnSkipPostBackEvents = True
                    Exit Sub
                End If

            End If
            ' evScrType is used once: it is copied to ViewState and the hidden field, then cleared
            ' so later pages do not pick it up.
            If Session("evScrType") <> Nothing And Trim(Session("evScrType")) <> "" Then
                ViewState("ScrType") = Trim(Session("evScrType"))
                Session("evScrType") = ""
                HdnScrType.Value = Trim(ViewState("ScrType"))
            End If
            GetEntColFrmStorage()
            ProcRefreshSessions()
            If ViewState("OMTaskGroup") <> Nothing Then
                ProcRegStartOMTask(ViewState("OMTaskGroup"), False)
            End If

            If Not IsPostBack Then
                BtnParent.Visible = False
                BtnClose.Visible = False
                ' For a "V" operation tag the field dataset is taken from session instead of being
                ' built fresh.
                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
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
                ' The caption XML is serialized after values are assigned and kept in ViewState,
                ' so postbacks reuse it without rebuilding it.
                StrXmlCaption = docCaption.InnerXml
                objOMan.ScrXmlCaption = StrXmlCaption
                ViewState("StrXmlCaption") = StrXmlCaption

                StrDetXmlSchema = dsFlds.GetXmlSchema
                objOMan.ScrXmlSchema = StrDetXmlSchema
                ViewState("StrDetXmlSchema") = StrDetXmlSchema

                objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "PageLoad")

                FnFillcombo(CBOSATIS, "option")
                FnFillcombo(CBOCersai, "option")
                FnFillcombo(CBOProperty, "PSIR")
                If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    ProcViewPgOpenAction()

                End If
                ' BtnTriggered is set by BtnParent or by the error confirmation, and is removed
                ' before acting so it is handled on one load only.
                If Not Session("BtnTriggered") Is Nothing Then
                    If Session("BtnTriggered") = "btnGetIt" Then
                        Session.Remove("BtnTriggered")
                        FnGetItAction()
                    ElseIf Session("BtnTriggered") = "BtnParent" Or Session("BtnTriggered") = "BtnUp" Then
                        Session.Remove("BtnTriggered")
                        Session.Remove("PrntIDs")
                        Dim PrntScrId As String
                        PrntScrId = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN")
                        ' Without a saved parent toolbar action the load stops here, which also
                        ' skips the storage writes.
                        If PrntScrId = "" Then
                            Exit Sub
                        End If
                        FnChangeColValues("evOprtnTag", PrntScrId, False)
                        GetEntColFrmStorage()
                        GetDsfldsFrmSession()
                        ' Session("Dsflds") only carries the page-specific dataset across
                        ' FnExecuteTask and FnToolbarActions. It is read back into dsFlds and
                        ' removed before the final retrieval.
                        Session("Dsflds") = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "Dsflds") 'Assign Respective Ds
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
                    If IsChildPage = True Then
                        ' This is the case when child Page is opened
                        BtnParent.Visible = True
                        FnInitDataset()
                        FnRetSessionVar()
                    Else
                        ' this is the case when parent  Page is opened
                        BtnClose.Visible = True
                        ' A parent page whose toolbar value is "Z" or empty starts in the
                        ' cancelled state.
                        If ToolTxt.Value = "Z" Or ToolTxt.Value = "" Then
                            ProcCancelAction()
                        End If
                    End If
                    Dim blnRetStatus
                    blnRetStatus = FnPageInitFuncs()
                    ' "-1" means the init succeeded. Any other value shows the message page for
                    ' the current operation letter and sets IsFromPostBack so the confirmation
                    ' goes up.
                    If blnRetStatus <> "-1" Then
                        ViewState("IsFromPostBack") = "True"
                        FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
                        Exit Sub
                    Else
                        FnRetriveFromDs()
                        ' The current toolbar value is prepended with a "#" separator; for example
                        ' "M" and "X" give "M#X".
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

            ' This runs on every load that reaches it, because the entity collection and dataset
            ' live only in storage and session between requests.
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
            Dim strScript As String
            Dim strExisPageName As String

            strExisPageName = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not IsPostBack Then
                ' The parent toolbar action and CALLED markers for this page name were already
                ' read during the first load. They are dropped so they do not apply again.
                If Not Session(strExisPageName & "PrntTlBarAXN") Is Nothing Then
                    Session.Remove(strExisPageName & "PrntTlBarAXN")
                End If
                If Not Session(strExisPageName & "CALLED") Is Nothing Then
                    Session.Remove(strExisPageName & "CALLED")
                End If
            End If
            'OM Request start
            If Not IsStartupScriptRegistered("ExecuteTask") Then
                ' The task is executed here only if no ExecuteTask script was registered earlier
                ' in this request, so it is not run twice.
                FnExecuteTask(True)
            End If
            'OM Request End

            strScript = "<script language=JavaScript>"
            strScript = strScript & "fnOnProcessEnd();<"
            strScript = strScript & "/script>"
            RegisterStartupScript("OnProcessEnd", strScript)
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' Hidden postback for the toolbar; the chosen action arrives in ToolTxt.
    ''' </summary>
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
            Dim objRtnVal
            Dim strPostScript As String
            btnHidden.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            objRtnVal = FnUIEventRtnFuncs("btnHidden", "ServerClick")
            If objRtnVal <> "-1" Then
                ' Recording "True#btnHidden" lets the error confirmation restore the event flag
                ' and return focus to btnHidden.
                ViewState("IsFromEvent") = "True" & "#" & "btnHidden"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            Else
                FnRetriveFromDs()
                FnAssgnSessValFrmOM()
                ' A non-empty evOMSplValue is registered as-is as a startup script.
                If FnRtnColValue("evOMSplValue") <> "" Then
                    strPostScript = FnRtnColValue("evOMSplValue")
                    RegisterStartupScript("btnHidden", strPostScript)
                End If
            End If
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnGHUHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGHUHidden.ServerClick
        Try

            ' A value of "1" resets both the current and previous toolbar values to "Z" instead of
            ' running the toolbar action.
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
            ' BtnTriggered is set after ProcBtnUp so that the next non-postback load of this page
            ' performs the parent restore.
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

    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
        Try
            Dim strMsgDesc As String
            Dim strEventParts() As String
            strMsgDesc = HdnErrMsgvalue.Value
            ' "Y" accepts the message: override is allowed and the toolbar action is replayed
            ' under the previous operation tag.
            If strMsgDesc = "Y" Then
                blnAllowOverride = True
                FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)

                FnToolbarActions(ToolTxt.Value.Trim, True)
                HdnErrMsgvalue.Value = ""
            Else
                If ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    If IsChildPage = True Then
                        Session("BtnTriggered") = "BtnUp"
                    End If
                    ViewState("IsFromPostBack") = "False"
                    Exit Sub
                ElseIf Not IsNothing(ViewState("IsFromEvent")) Then

                    ' For example, "True#btnHidden" leaves the flag "True" and sets focus on
                    ' btnHidden, while a value without "#" is kept unchanged.
                    strEventParts = ViewState("IsFromEvent").Split("#")
                    Select Case strEventParts.Length
                        Case 0
                            ViewState("IsFromEvent") = "False"
                        Case 1
                            ViewState("IsFromEvent") = strEventParts(0)
                        Case 2
                            ViewState("IsFromEvent") = strEventParts(0)
                            SetFocus(strEventParts(1))
                    End Select
                End If
                ' When the message came from an event, only the flag is reset and the toolbar
                ' state is left as it is.
                If ViewState("IsFromEvent") <> "True" Then
                    If ToolTxt.Value = "C" Then
                        ' When a Process-type message appears for action "C" on a page with a
                        ' child, the operation tag is kept and the action to return to becomes
                        ' "M".
                        If FnIsMsgTypeExist(ViewState("StrRtnErrMsg"), UCase("Process")) Then
                            If blnHasChildPage Then
                                ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag")
                                ViewState("PreTBAction") = "M"
                            End If
                        End If
                    End If
                    FnRetriveFromDs()
                    ' Declining the message reverts the operation tag and the toolbar to the
                    ' action that was active before.
                    FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                    ToolTxt.Value = ViewState("PreTBAction")
                    FnRecModifyStatus(True)
                    FnChangeToPreTBAction()
                Else
                    ViewState("IsFromEvent") = "False"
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
            ' Every field is cleared after each request, so anything needed on a later postback
            ' must be kept in ViewState or Session.
            ActionTag = Nothing

            objErr = Nothing
            objTdll = Nothing
            objUIFunctions = Nothing
            StrSeperator = Nothing
            strlang = Nothing
            dsXML = Nothing
            StrErrMsg = Nothing
            blnAllowOverride = False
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
            IsChildPage = False
            blnHasChildPage = False
            StrOpenPageName = Nothing
            StrAddPageName = Nothing
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Function FnRtnBlnValue(ByVal Ctrl As Object) As String
        Try
            ' Checked is late-bound, so a control without that member throws.
            If Ctrl.Checked() = True Then
                Return "Y"
            Else
                Return "N"
            End If
        Catch
            Throw
        End Try
    End Function

    Public Function FnChkDBNull(ByVal strValue As Object, ByVal StrType As Object)

        Try
            ' Only "String" and the numeric type names map DBNull to "" or 0. With any other type
            ' name a DBNull value is not replaced and fails the String cast.
            Select Case UCase(Trim(CType(StrType, String)))
                Case UCase("String")
                    If IsDBNull(strValue) = True Then strValue = ""
                Case UCase("Int16"), UCase("Int32"), UCase("Int64"), UCase("Double")
                    If IsDBNull(strValue) = True Then strValue = 0
            End Select

            ' All line breaks are removed and the result trimmed. For example "a" & vbCrLf & "b "
            ' becomes "ab".
            strValue = Replace(CType(strValue, String), Chr(13) & Chr(10), "")
            strValue = Replace(CType(strValue, String), Chr(13), "")
            strValue = Replace(CType(strValue, String), Chr(10), "")

            Return Trim(CType(strValue, String))
        Catch
            Throw
        End Try
    End Function

    Private Function FnVerifyChildPage()
        Try
            ' A missing CHILD key means not a child page. Values other than YES or NO leave
            ' IsChildPage as it was.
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
        Dim strQryStrKeys As String
        Try
            strQryStrKeys = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            ' Both session entries, keyed by the query-string key in hidden-field slot 2, must
            ' exist. Otherwise nothing is applied.
            If Session(strQryStrKeys & "PrntTlBarAXN") Is Nothing Then Exit Function
            If Session(strQryStrKeys & "CALLED") Is Nothing Then Exit Function
            ' The parent's toolbar action is set before the key fields are reloaded, because
            ' ProcRetKeyFldValFrmSes fires a toolbar action itself.
            FnChangeColValues("evOprtnTag", CStr(Session(strQryStrKeys & "PrntTlBarAXN")), False)
            Call ProcRetKeyFldValFrmSes(CStr(Session(strQryStrKeys & "CALLED")))
        Catch
            Throw
        End Try
    End Function

    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String
        Dim intLastRowIndex, intRow As Integer
        Dim strMsg As String
        Try
            intLastRowIndex = dsFlds.Tables("TBLOMTASK").Rows.Count - 1
            For intRow = 0 To intLastRowIndex
                Dim drowCurr As DataRow
                Dim strCtlID, strcntrlEnable, strcntrlVisible, strCntrlRdonly, strCntrlHide, strCntrlFocus, strCntrlClear As String
                drowCurr = dsFlds.Tables("TBLOMTASK").Rows(intRow)
                strCtlID = ""
                strCtlID = Trim(FnChkDBNull(drowCurr.Item("CTLID"), "String"))
                strcntrlEnable = LCase(Trim(FnChkDBNull(drowCurr.Item("ENABLE"), "String")))
                strcntrlVisible = LCase(Trim(FnChkDBNull(drowCurr.Item("VISIBLE"), "String")))
                strCntrlRdonly = LCase(Trim(FnChkDBNull(drowCurr.Item("READONLY"), "String")))
                strCntrlHide = LCase(Trim(FnChkDBNull(drowCurr.Item("ROWHIDE"), "String")))
                strCntrlClear = LCase(Trim(FnChkDBNull(drowCurr.Item("CLEARCTL"), "String")))
                strCntrlFocus = Trim(FnChkDBNull(drowCurr.Item("FOCUSTOCTRL"), "String"))
                ' A row with a blank CTLID adds no script line and no focus. That includes the
                ' empty row FnInitDataset puts in TBLOMTASK.
                If strCtlID <> "" Then
                    ' Each row becomes one client call with its flags lower-cased, for example
                    ' FnTaskGroupsProp('TXTROI','y','n','n','n','n'), one per line.
                    strMsg = strMsg & "FnTaskGroupsProp('" & strCtlID & "','" & strcntrlEnable & "','" & strcntrlVisible & "','" & strCntrlRdonly & "','" & strCntrlHide & "','" & strCntrlClear & "')" & vbCrLf

                    ' Every row with a focus target overwrites ViewState("FocusToCtrl") and calls
                    ' SetFocus again, so the last such row wins.
                    If strCntrlFocus <> "" Then
                        ViewState("FocusToCtrl") = strCntrlFocus
                        SetFocus(strCntrlFocus)
                    End If
                End If
            Next

            Return strMsg
        Catch
            Throw
        End Try
    End Function

    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet)
        ' Both branches store the same script in ViewState; only the second argument changes,
        ' telling ProcRegStartOMTask whether a startup script under the key "OMTask" is already
        ' registered.
        Dim strMsg As String
        Try
            strMsg = FnOMTaskGroupsProp(dsFlds)
            If strMsg <> "" Then
                If IsStartupScriptRegistered("OMTask") = False Then
                    ViewState("OMTaskGroup") = strMsg
                    Call ProcRegStartOMTask(strMsg, False)
                Else
                    ViewState("OMTaskGroup") = strMsg
                    Call ProcRegStartOMTask(strMsg, True)
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String
        Dim tempNodeList As XmlNodeList
        Dim tempNode As XmlNode
        Dim xPath As String
        Dim blnRwExstThr As Boolean

        Try
            blnRwExstThr = False
            ' In Visual Basic a String compared with Nothing treats Nothing as "", so an empty
            ' ResValue is skipped as well.
            If ResValue <> Nothing Then

                'Row with taskxmldoc pass dsxml
                xPath = "DETAIL" & "/Table" & "[PageCtlName='" & StrName & "']" & "/PageCtlName"
                tempNode = xmlDoc.SelectSingleNode(xPath)

                If Not (IsNothing(tempNode)) Then
                    tempNodeList = tempNode.ParentNode.SelectNodes("PageCtlCaption")
                    If tempNodeList.Count > 0 Then
                        tempNodeList.Item(0).InnerText = ResValue
                        blnRwExstThr = True
                    End If
                End If
            End If
            ' ResValue is returned only when a matching PageCtlName row with a PageCtlCaption
            ' child was found and updated in xmlDoc. Otherwise the caption passed in comes back
            ' unchanged.
            If blnRwExstThr = True Then Return ResValue Else Return strCaptn
        Catch
            Throw
        End Try
    End Function

    Private Function FnAssgnSessValFrmOM()
        Dim intMinRow, intMaxRow As Integer
        Dim arrstrSession() As String
        Dim arrSingleSess(2) As String
        Try
            ' evOMSessionValue is a comma list of name|value pairs. For example "A|1,B|2" sets
            ' Session("A") = "1" and Session("B") = "2". Entries with an empty name are skipped.
            If FnRtnColValue("evOMSessionValue") <> "" Then
                arrstrSession = FnSplit(FnRtnColValue("evOMSessionValue"), ",")
                intMaxRow = arrstrSession.Length - 1
                For intMinRow = 0 To intMaxRow
                    If arrstrSession(intMinRow) <> "" Then
                        arrSingleSess = FnSplit(arrstrSession(intMinRow), "|")
                        If arrSingleSess(0) <> "" AndAlso arrSingleSess.Length > 1 Then
                            Session(arrSingleSess(0)) = arrSingleSess(1)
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
            Dim strarr() As String
            strarr = Split(Value, Splitter)
            Return strarr
        Catch
            Throw
        End Try
    End Function

    Private Function FnCtlSpecTasks(ByVal CtlID As String)
        Try
            ' The match is case-sensitive, and IDs not listed do nothing.
            Select Case CtlID

                Case "CBOSATIS"
                    FnFillcombo(CBOSATIS, "IntVar")

                Case "CBOcersai"
                    FnFillcombo(CBOCersai, "Cersai")
                Case "CBOProperty"
                    FnFillcombo(CBOProperty, "Property")

            End Select

        Catch
            Throw
        End Try
    End Function

    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        Dim arrHdnVal() As String
        Dim arrViewStateVal() As String
        Try
            If Not IsFrmErrMsg Then
                ' The hidden field holds "action#...". Its first segment is compared with the
                ' current toolbar action in ToolTxt.
                If HdnDynTlBrChange.Value <> "" Then
                    arrHdnVal = Split(HdnDynTlBrChange.Value, "#")
                    ' On a normal pass, a value whose action differs from ToolTxt is moved into
                    ' ViewState and the hidden field is cleared.
                    If arrHdnVal(0) <> ToolTxt.Value Then
                        ViewState("DynTlBar") = HdnDynTlBrChange.Value
                        HdnDynTlBrChange.Value = ""
                    End If
                End If
            Else
                If ViewState("DynTlBar") <> "" Then
                    arrViewStateVal = Split(ViewState("DynTlBar"), "#")
                    ' On the error-message pass, the stashed value goes back to the hidden field
                    ' only if its action still matches ToolTxt, and the stash is emptied.
                    If arrViewStateVal(0) = ToolTxt.Value Then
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
        Dim FillData As DataSet
        Dim strFirstfilItmText As String = "<Select>"
        Dim strCurSelVal As String
        Dim intMaxRow, intMinRow As Integer
        strCurSelVal = ""
        Try
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            FillData = objTdll.FnXMLToDS(objOMan.FnRtnListItem(strPurpose, objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)), "")
            ' The current selection is read before Items.Clear wipes it, so it can be selected
            ' again after the refill.
            If Not IsNothing(ctrlName.SelectedItem) Then
                strFirstfilItmText = ctrlName.SelectedItem.Text
                strCurSelVal = ctrlName.SelectedItem.Value()
            End If
            ctrlName.Items.Clear()
            ctrlName.Items.Add(New ListItem("<Select>", ""))
            If FillData.Tables.Count > 0 Then
                With FillData.Tables(0)
                    If .Rows.Count > 0 Then
                        For intMinRow = 0 To .Rows.Count - 1
                            ' With two or more columns, column 0 is the text and column 1 the
                            ' value. With one column, column 0 serves as both.
                            If .Columns.Count > 1 Then
                                ctrlName.Items.Add(New ListItem(.Rows(intMinRow).Item(0), .Rows(intMinRow).Item(1)))
                            Else
                                ctrlName.Items.Add(New ListItem(.Rows(intMinRow).Item(0), .Rows(intMinRow).Item(0)))
                            End If
                        Next
                    End If
                End With
            End If
            ' The earlier selection is restored by value. With nothing selected before, the empty
            ' value picks the "<Select>" item added above.
            If Not IsNothing(ctrlName.Items.FindByValue(FnChkDBNull(strCurSelVal, "String"))) Then ctrlName.Items.FindByValue(FnChkDBNull(strCurSelVal, "String")).Selected = True
        Catch
            Throw
        End Try
    End Function

    Public Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)
        Dim strarr() As String
        Dim LastIndex As Integer
        Dim intColCount As Integer

        Try
            strarr = Split(KeyWords, StrSeperator)
            LastIndex = strarr.Length - 1
            ' The key string holds positional fields split on StrSeperator. Index 3 is the branch
            ' and index 5 is the account; other indexes are ignored here.
            For intColCount = 3 To LastIndex
                Select Case intColCount
                    Case 3 : TXTBrID.Text = strarr(3).ToString
                    Case 5 : TXTAcctID.Text = strarr(5).ToString
                End Select
            Next

            '---getting toolbar action and fire it

            If strarr.Length > 2 Then
                ' Index 2 is the toolbar action. "C" is kept in ToolTxt but fired as "M", and an
                ' empty action becomes "Z".
                Select Case strarr(2)
                    Case "C"
                        ToolTxt.Value = strarr(2)
                        FnToolbarActions("M", True)
                    Case ""
                        ToolTxt.Value = "Z"
                        FnToolbarActions("Z", True)
                    Case Else
                        ToolTxt.Value = strarr(2)
                        FnToolbarActions(ToolTxt.Value, True)
                End Select
            Else
                ' With two fields or fewer, ToolTxt is set to "Z" but no toolbar action is fired.
                ToolTxt.Value = "Z"
            End If

        Catch
            Throw
        End Try
    End Function

    Public Function FnAsgnSessionVar()
        Try
            ' An action stored in ViewState("OprtnTagTemp") takes precedence over evOprtnTag. Only
            ' the first character is kept, and "G" is passed to the parent page as "N".
            If ViewState("OprtnTagTemp") <> Nothing Then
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
            ToolTxt.Value = CType(Session("ParentPgAction"), String)
            FnChangeColValues("evOprtnTag", ToolTxt.Value, False)
            Call FnAssignToDataset()
        Catch
            Throw
        End Try
    End Function

    Public Function FnSaveValues() As Object
        Dim arrRtnMsg() As String
        Try

            ' Control values are copied into dsFlds before it is serialised, so the request
            ' carries what is on screen.
            Call FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            ' Element 0 of the returned array is the message returned to the caller. Element 1 is
            ' XML loaded back into ColnEntVar and dsFlds.
            arrRtnMsg = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            Call objXmlMsg.FuncGetXMLString(arrRtnMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnSaveValues = arrRtnMsg(0)
            ' Control states are applied only after the returned XML has been loaded, so they
            ' reflect the saved record.
            FnExecuteTask(False)
        Catch
            Throw

        End Try
    End Function

    Public Function FnRetValues() As String
        Dim arrRtnMsg() As String
        Try

            Call FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            arrRtnMsg = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            Call objXmlMsg.FuncGetXMLString(arrRtnMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnRetValues = arrRtnMsg(0)
            FnExecuteTask(False)
        Catch
            Throw

        End Try
    End Function

    Public Function FnGetUnauthorised() As String
        Dim arrRtnMsg() As String
        Try

            Call FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            ' This is the same fetch call as FnRetValues. The request differs only by the values
            ' already held in ColnEntVar and dsFlds.
            arrRtnMsg = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            Call objXmlMsg.FuncGetXMLString(arrRtnMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetUnauthorised = arrRtnMsg(0)
            FnExecuteTask(False)
        Catch
            Throw

        End Try
    End Function

    Public Function FnGetHistoryValues() As String
        Dim arrRtnMsg() As String
        Try

            Call FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            ' This is the same fetch call as FnRetValues. The request differs only by the values
            ' already held in ColnEntVar and dsFlds.
            arrRtnMsg = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            Call objXmlMsg.FuncGetXMLString(arrRtnMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetHistoryValues = arrRtnMsg(0)
            FnExecuteTask(False)
        Catch
            Throw

        End Try
    End Function

    Public Function FnGetDraftValues() As String
        Dim arrRtnMsg() As String
        Try

            Call FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            ' This is the same fetch call as FnRetValues. The request differs only by the values
            ' already held in ColnEntVar and dsFlds.
            arrRtnMsg = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            Call objXmlMsg.FuncGetXMLString(arrRtnMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetDraftValues = arrRtnMsg(0)
            FnExecuteTask(False)
        Catch
            Throw

        End Try
    End Function

    Public Function FnDeleteValues() As String
        Dim arrRtnMsg() As String
        Try

            Call FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            arrRtnMsg = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            Call objXmlMsg.FuncGetXMLString(arrRtnMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnDeleteValues = arrRtnMsg(0)
            FnExecuteTask(False)
        Catch
            Throw

        End Try
    End Function

    Public Function FnInitDataset()
        Dim dstbleColls As DataColumnCollection
        Dim drowNewRow As DataRow
        Try
            dsFlds = New DataSet
            dsFlds.DataSetName = "DETAIL"

            dsFlds.Tables.Add("SAM_tERT")
            ' Each table gets its single row before its columns exist. Columns added afterwards
            ' start as DBNull in that row, which FnChkDBNull turns into "".
            drowNewRow = dsFlds.Tables("SAM_tERT").NewRow()
            dsFlds.Tables("SAM_tERT").Rows.Add(drowNewRow)
            dstbleColls = dsFlds.Tables("SAM_tERT").Columns

            With dstbleColls
                .Add("DBrID", GetType(System.String))
                .Add("BrID", GetType(System.String))
                .Add("DPrdID", GetType(System.String))
                .Add("PrdID", GetType(System.String))
                .Add("DAcctID", GetType(System.String))
                .Add("AcctID", GetType(System.String))
                .Add("Attachnew", GetType(System.String))
                .Add("TXTSanctDt", GetType(System.String))
                .Add("TXTSancAmt", GetType(System.String))
                .Add("TXTROI", GetType(System.String))
                .Add("TXTRemarks", GetType(System.String))
            End With
            'End Of Table SAM_tERT 

            'Designer-genetated table TBLCONTROL used for Controlling Screen Usage 
            'and referring Screen specific data belore doing any task.
            dsFlds.Tables.Add("TBLCONTROL")
            drowNewRow = dsFlds.Tables("TBLCONTROL").NewRow()
            dsFlds.Tables("TBLCONTROL").Rows.Add(drowNewRow)
            dstbleColls = dsFlds.Tables("TBLCONTROL").Columns
            With dstbleColls
                .Add("OprBrID", GetType(System.String))
            End With
            ''END of Table TBLCONTROL----------------------------------------------------')

            'Designer-genetated table TBLCONTROLDEF used for Controlling Screen Usage 
            dsFlds.Tables.Add("TBLCONTROLDEF")
            drowNewRow = dsFlds.Tables("TBLCONTROLDEF").NewRow()
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drowNewRow)
            dstbleColls = dsFlds.Tables("TBLCONTROLDEF").Columns
            With dstbleColls
                .Add("HDU_PK_ID", GetType(System.String))
                .Add("URL", GetType(System.String))
                .Add("DynTlBrChange", GetType(System.String))
            End With
            'End Of Table TBLCONTROLDEF


            'Designer-genetated OMTASK table used for refering entity in OM
            dsFlds.Tables.Add("TBLOMTASK")
            ' This empty row has a blank CTLID, so FnOMTaskGroupsProp skips it.
            drowNewRow = dsFlds.Tables("TBLOMTASK").NewRow()
            dsFlds.Tables("TBLOMTASK").Rows.Add(drowNewRow)
            dstbleColls = dsFlds.Tables("TBLOMTASK").Columns
            With dstbleColls
                .Add("CTLID", GetType(System.String))
                .Add("ENABLE", GetType(System.String))
                .Add("VISIBLE", GetType(System.String))
                .Add("READONLY", GetType(System.String))
                .Add("ROWHIDE", GetType(System.String))
                .Add("CLEARCTL", GetType(System.String))
                .Add("FOCUSTOCTRL", GetType(System.String))
            End With
            'End Of Table OMTABLE
        Catch
            Throw
        End Try
    End Function

    Private Sub ProcCancelAction()
        Try

            If IsChildPage = False Then
                'logic for parent to child screen
                FnClearParentFrmCtls()
                FnClearParentFrmKeyCtls()
            End If

            'Reset the Errormessage
            sbRecStatus.InnerText = ""
            sbRecModifiedStatus.InnerText = ""
            sbModifiedBy.InnerText = ""
            sbModifiedDate.InnerText = ""
            'Set the RecStatus to value '' to show a new record
            FnChangeColValues("evRecStatus", "", False)
            'Set the RecModifiedStatus to value '' to show a new record
            FnChangeColValues("evRecModifiedStatus", "", False)
            'Set the ModifiedBy to value '' to show a new record
            FnChangeColValues("evModifiedBy", "", False)
            'Set the ModifiedDate to value '' to show a new record
            FnChangeColValues("evModifiedDate", "", False)
            Xml2.Visible = False
            'Assigning value to Viewstate to clear key fields and subscreen errors also
            Me.ViewState("ClrKeyFlds") = True
            ' Both flags True make ProcClearAction blank key and non-key controls.
            Me.ViewState("ClrNonKeyFlds") = True
            Me.ViewState("FocusToCtrl") = Nothing
            'reset initial sequence to top after CANCEL
            Session(FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN") = Nothing

            ' The task group falls back to the default. It is registered only when that default is
            ' set, under the "DefaultOMTask" key.
            Me.ViewState("OMTaskGroup") = Me.ViewState("DefaultOMTask")
            If Me.ViewState("OMTaskGroup") <> Nothing Then
                'Register Javascript code for om.run("OperativeAction")
                ProcRegStartOMTask(Me.ViewState("OMTaskGroup"), True)
            End If

            FnChangeColValues("evTaskName", "")

            ' Controls, dataset and key controls are cleared before the non-key fields are hidden.
            FnClearCtls()
            FnClearDataset()
            FnClearKeyCtls()
            FnShowNonKeyFlds(False, True)

        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcClearAction()
        Try
            'Check wheather to clear only key ctls or non-key ctls or both
            If Me.ViewState("ClrKeyFlds") = True Then
                'If true then ..KeyCtls should be blanked
                FnClearKeyCtls()
                If IsChildPage = False Then
                    'logic for parent to child screen
                    FnClearParentFrmKeyCtls()
                End If
                ' Only the first script registered under the key "focus" is kept. A focus request
                ' made earlier in this postback therefore wins over the first-key-control default.
                If IsStartupScriptRegistered("focus") = False Then
                    'Set the focus
                    FnFocusToFirstKCtl()
                End If
            End If
            'Clear the non-key ctls based on action
            If Me.ViewState("ClrNonKeyFlds") = True Then
                'If true then ..Non-KeyCtls should be blanked
                FnClearCtls()
                If IsChildPage = False Then
                    'logic for parent to child screen
                    FnClearParentFrmCtls()
                End If
                ' Checked again because FnFocusToFirstKCtl above may already have claimed the
                ' "focus" key, which leaves key-field focus ahead of non-key focus.
                If IsStartupScriptRegistered("focus") = False Then
                    'Set the focus
                    FnFocusToFirstCtl()
                End If
            End If
            'Clear the Dataset
            FnClearDataset()

        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcEditAction()
        'Return value
        Dim strParamValue As Object
        Try
            'Call the component to retrieve values and populate the dataset
            strParamValue = FnRetValues()

            'Retrieval failed 
            If strParamValue <> "-1" Then


                ' Any result other than "-1" is treated as failure. The message page is shown for
                ' the current toolbar action and nothing below runs, so the controls and flags
                ' keep their prior state.
                FnShowMsgPage(Me.ToolTxt.Value.Trim)
                Exit Sub

            End If
            'set the dataset in to the ctls
            FnRetriveFromDs()
            If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                ' The toolbar string is the action, "#", then the previous value. The "D|Y:"
                ' segment is inserted only when evRecModifiedStatus is "Y". With ToolTxt "E" and
                ' an old value "X", this gives "E#D|Y:X".
                Me.HdnDynTlBrChange.Value = Me.ToolTxt.Value & "#" & "D|Y:" & Me.HdnDynTlBrChange.Value
            Else
                Me.HdnDynTlBrChange.Value = Me.ToolTxt.Value & "#" & Me.HdnDynTlBrChange.Value
            End If
            'Show the hidden ctls
            Me.ViewState("ClrKeyFlds") = False
            Me.ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True)
            'Enable the Ctls
            FnEnableBtnCtls(True)

        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcAddAction()
        'Return value
        Dim strParamValue As Object
        'Call the component to retrieve values and populate the dataset
        Try
            strParamValue = FnRetValues()

            'Retrieval failed 
            If strParamValue <> "-1" Then


                ' As in edit, anything but "-1" stops the add before any controls are cleared.
                FnShowMsgPage(Me.ToolTxt.Value.Trim)
                Exit Sub

            End If
            If IsChildPage = False Then
                'logic for parent to child screen
                FnClearParentFrmCtls()
            End If

            FnClearCtls()

            'set the dataset in to the ctls
            FnRetriveFromDs()

            Me.HdnDynTlBrChange.Value = Me.ToolTxt.Value & "#" & Me.HdnDynTlBrChange.Value

            Me.ViewState("ClrKeyFlds") = False
            ' Add keeps the key fields that were entered but lets ProcClearAction blank the
            ' non-key fields. Edit sets both flags False.
            Me.ViewState("ClrNonKeyFlds") = True
            'Show the Non-key ctls for 'New' entry
            FnShowNonKeyFlds(True)
            'Enable the Ctls
            FnEnableBtnCtls(True)

        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcMainPgOpenAction()
        'declaration and initialization
        Dim strChildACR As String
        Dim strChildModId As String
        Dim strChildMPT As String
        Dim strChildScrName As String
        Try
            'Storing module id and Menu id before retriving the Query string value
            strChildModId = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1)
            strChildScrName = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 2)
            strChildMPT = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 3)
            strChildACR = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 4)

            Dim strParamValue
            'Call the component to retrieve values and populate the dataset
            strParamValue = FnRetValues()

            'Retrieval failed 
            If strParamValue <> "-1" Then
                FnShowMsgPage(Me.ToolTxt.Value.Trim)
                ' "N" on failure and "Y" on success record whether the context menu should load.
                ViewState("DoLdCMenu") = "N"
                Exit Sub
            End If
            'Assign Entcols into storage object
            AsgnEntColintoStorage()
            'Assign DataSet into Session object
            AsgnDsfldsintoSession()
            ViewState("DoLdCMenu") = "Y"
            Dim strFileNo As String

            ' TXTAcctID must derive from TextBox, or this cast throws InvalidCastException.
            strFileNo = CType(TXTAcctID, TextBox).Text

            If IsChildPage = True Then
                ' Passing False to Response.Redirect keeps the response from ending here, so no
                ' ThreadAbortException is raised inside this Try and rethrown by the Catch. A
                ' child page gets CHILD=YES and no file number; a parent page passes the file
                ' number as File.
                Response.Redirect(StrOpenPageName & "?ACR=" & strChildACR & "&MID=" & strChildModId & "&SCR=" & strChildScrName & "&MPT=" & strChildMPT & "&CHILD=YES", False)
            Else
                Response.Redirect(StrOpenPageName & "?ACR=" & strChildACR & "&MID=" & strChildModId & "&SCR=" & strChildScrName & "&MPT=" & strChildMPT & "&File=" & strFileNo, False)
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcViewPgOpenAction()

        Try

            ' "V" is set first, so the toolbar build and the HdnDynTlBrChange value below both use
            ' the view action.
            Me.ToolTxt.Value = "V"

            FnChangeToPreTBAction()
            'set the dataset in to the ctls
            FnRetriveFromDs()


            Me.HdnDynTlBrChange.Value = Me.ToolTxt.Value & "#" & Me.HdnDynTlBrChange.Value
            Me.ViewState("ClrKeyFlds") = False
            Me.ViewState("ClrNonKeyFlds") = False
            'Show the Non-key ctls
            FnShowNonKeyFlds(True, False)
            ' In view mode the data controls are disabled. Focus goes to txtGetIt instead, and the
            ' focus script skips it if it is disabled.
            FnEnableCtls(False)
            'Disable buttons,links and combos
            FnEnableSubCtls(False)
            'Enable the Ctls
            FnEnableBtnCtls(True)
            SetFocus("txtGetIt")
        Catch
            Throw
        End Try
    End Sub

    Private Sub FnChangeToPreTBAction()
        Dim strToRun As String
        Dim strScreenType As String
        Try

            'If screen contains Tabs means, then SCRTYPE = Y and does tabs related actions. Otherwise SCRTYPE = N and does rest of actions

            'If Screen Property is not null then it overrides the screen type

            If Me.ViewState("ScrType") <> Nothing Then
                ' A screen type kept in ViewState overrides the default. Otherwise it is "Y" when
                ' the page has a child page and "N" when it does not.
                strScreenType = Me.ViewState("ScrType")
            ElseIf blnHasChildPage = True Then
                strScreenType = "Y"
            Else
                strScreenType = "N"
            End If

            ' The hidden field holds the same value that is passed to the client toolbar build.
            Me.HdnScrType.Value = Trim(strScreenType)
            'Passing the necessary actions to the clientside function which actually builds the toolbar
            strToRun = "<SCRIPT language='javascript'>objTB.Build('" & Trim(strScreenType) & "');objTB.fnChangeTBBtn('" & Trim(strScreenType) & "');</SCRIPT>"
            RegisterStartupScript("ChangeToPreTBAction", strToRun)
        Catch
            Throw
        End Try
    End Sub

    Private Sub SetFocus(ByVal ctrl As String)
        Dim StrFocus As String
        Try
            ' The control is focused only when it is not disabled. A disabled element cannot take
            ' focus.
            StrFocus = "<SCRIPT language='javascript'>if (document.getElementById('" & ctrl & "').disabled == false){document.getElementById('" & ctrl & "').focus()};</SCRIPT>"
            RegisterStartupScript("focus", StrFocus)
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Dim strScript As String
        Try
            ' strTaskGroup is inserted as raw script text.
            strScript = "<SCRIPT language='javascript'>" & strTaskGroup & "</SCRIPT>"
            ' Separate keys let a default task and another task both be registered in one request.
            If IsFromPB = False Then
                RegisterStartupScript("OMTask", strScript)
            Else
                RegisterStartupScript("DefaultOMTask", strScript)
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)

        Try
            Dim intCols As Integer
            ' The rows are kept and only these seven columns are blanked. An empty TBLOMTASK table
            ' leaves the loop with nothing to do.
            For intCols = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                With dsFlds.Tables("TBLOMTASK").Rows(intCols)
                    .Item("CTLID") = ""
                    .Item("ENABLE") = ""
                    .Item("VISIBLE") = ""
                    .Item("READONLY") = ""
                    .Item("ROWHIDE") = ""
                    .Item("CLEARCTL") = ""
                    .Item("FOCUSTOCTRL") = ""
                End With
            Next
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As DataView)
        Dim strPrefix As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
        Try
            Dim strXpath As String
            Dim intCount As Integer
            Dim xmlnd As XmlNode
            Dim xmlNdLst As XmlNodeList

            For intCount = 0 To DView.Count - 1
                strXpath = "DETAIL/Table[PageCtlName='" + Mid(DView(intCount)("Name"), strPrefix.Length + 2) + "']/PageCtlName"

                xmlnd = xmlDoc.SelectSingleNode(strXpath)
                If Not IsNothing(xmlnd) Then
                    xmlNdLst = xmlnd.ParentNode.SelectNodes("PageCtlCaption")
                    ' Only the first PageCtlCaption under the matched node is replaced. Names with
                    ' no matching node are skipped.
                    If xmlNdLst.Count > 0 Then
                        xmlNdLst.Item(0).InnerText = DView(intCount)("Value")

                    End If
                End If

            Next
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Dim strScript As String
        Try
            ' Backslashes are doubled so they survive inside the single-quoted JavaScript string.
            ' For example, "a\b" becomes "a\\b".
            StrReportPath = StrReportPath.Replace("\", "\\")
            strScript = "<script language='javascript'>window.open('" & StrReportPath & "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')</script>"
            ' Only one report window script is registered per request under "OpenReport".
            RegisterStartupScript("OpenReport", strScript)
        Catch
            Throw
        End Try

    End Sub

    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)

        Try
            Dim strScrCode As String
            ' The first field of HdnPageQryStrVal is the prefix for each caption resource key,
            ' such as the code followed by "_PGCaption".
            strScrCode = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1)

            LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "Re- Validation", "PGCaption", objTdll.FNReadResource(strScrCode & "_PGCaption", strlang, "CAPTION"))
            LTXTBrID.Text = FnAsgnCaptn(xmlDoc, "Branch ID", "BrID", objTdll.FNReadResource(strScrCode & "_BrID", strlang, "CAPTION"))
            LTXTAcctID.Text = FnAsgnCaptn(xmlDoc, "File Number", "AcctID", objTdll.FNReadResource(strScrCode & "_AcctID", strlang, "CAPTION"))


        Catch
            Throw
        End Try
    End Sub

End Class
