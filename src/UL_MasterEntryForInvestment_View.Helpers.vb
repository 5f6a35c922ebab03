#Region "NameSpace"
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls
Imports System.Xml
Imports WELNONOFRW.FRW
#End Region

Partial Public Class UL_MasterEntryForInvestment_View
    Inherits System.Web.UI.Page

#Region "Variables"
#End Region

#Region "Controls"
#End Region

#Region "GUI Functions"


    '''----------------------------------------------------------------------------
    ''' <Description>
    ''' Handles the GetDraft, GetHistory and GetUnauthorized toolbar actions.
    ''' Writes an audit entry, updates the operation tag in the event variables
    ''' and either redirects to the add page or performs the action on this page.
    ''' </Description>
    ''' <Arguments>
    ''' Arguments Passed to this function
    ''' <Argument>Action</Argument>
    ''' </Arguments>
    ''' --- End of Comments
    ''' ----------------------------------------------------------------------------
    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            Dim strReqAcr As String
            Dim strReqMnuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            Dim strReqScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            Dim strReqMptId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            strReqAcr = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            If ToolTxt.Value.Trim = "G" Then
                If Not blnFrmShowMsg Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(strReqScrId & "CALLED", "G") 'GETDRAFT
                    FnChangeColValues("evOprtnTag", "G")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & strReqAcr & "&MID=" & strReqMnuId & "&SCR=" & strReqScrId & "&MPT=" & strReqMptId & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & strReqAcr & "&MID=" & strReqMnuId & "&SCR=" & strReqScrId & "&MPT=" & strReqMptId & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "G")
                    ProcGetDraftAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If

            ElseIf ToolTxt.Value.Trim = "H" Then
                If Not blnFrmShowMsg Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(strReqScrId & "CALLED", "H") 'GETHISTORY
                    FnChangeColValues("evOprtnTag", "H")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & strReqAcr & "&MID=" & strReqMnuId & "&SCR=" & strReqScrId & "&MPT=" & strReqMptId & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & strReqAcr & "&MID=" & strReqMnuId & "&SCR=" & strReqScrId & "&MPT=" & strReqMptId & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "H")
                    ProcGetHistoryAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If


            ElseIf ToolTxt.Value.Trim = "U" Then
                If Not blnFrmShowMsg Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(strReqScrId & "CALLED", "U")
                    FnChangeColValues("evOprtnTag", "U")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & strReqAcr & "&MID=" & strReqMnuId & "&SCR=" & strReqScrId & "&MPT=" & strReqMptId & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & strReqAcr & "&MID=" & strReqMnuId & "&SCR=" & strReqScrId & "&MPT=" & strReqMptId & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "U")
                    ProcGetUnauthorised()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If

            End If
        Catch
            Throw
        End Try
    End Function


    '''----------------------------------------------------------------------------
    ''' <Description>
    ''' The function will redirect the page to the appropriate path associated with the key
    ''' entered in the Get It box.</Description>
    ''' --- End of Comments
    ''' ----------------------------------------------------------------------------
    Private Function FnGetIt()

        Try
            Dim StrGetItCont As String
            StrGetItCont = Request.Form("txtGetIt").ToUpper
            Dim ColGetIt As Collection
            ColGetIt = New Collection
            ColGetIt = objUIFunctions.FnGetItCommon(StrGetItCont, FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), Session("evUsrId"), Session("evJobRole"))
            'GET IT CONTROL WORK ONE2ONE REDIRECTION ANDSPLITTER AND AD HOC REDIRECTION
            If IsNothing(ColGetIt) Then
                SetFocus("txtGetIt")
            Else
                Session("BtnTriggered") = "btnGetIt"
                Dim StrStrQryStr As String
                If ColGetIt.Item("HasValues") = -1 Then

                    StrStrQryStr = HdnPageQryStrVal.Value

                    HdnPageQryStrVal.Value = ColGetIt.Item("MnuId") + "|"

                    HdnPageQryStrVal.Value += ColGetIt.Item("ScreenId") + "|"

                    HdnPageQryStrVal.Value += ColGetIt.Item("MenuPath") + "|"

                    HdnPageQryStrVal.Value += ColGetIt.Item("AccessRights")

                    Session.Item(ColGetIt.Item("ScreenId") & "CALLED") = ColGetIt.Item("ScrAcronym") + StrSeperator
                    Session.Item(ColGetIt.Item("ScreenId") & "CALLED") += ColGetIt.Item("ScrType") + StrSeperator
                    Session.Item(ColGetIt.Item("ScreenId") & "CALLED") += ColGetIt.Item("Mode") + StrSeperator
                    Session.Item(ColGetIt.Item("ScreenId") & "CALLED") += ColGetIt.Item("KeyFields")
                    Session.Item(ColGetIt.Item("ScreenId") & "PrntTlBarAXN") = ColGetIt.Item("Mode")

                    If ColGetIt.Item("SplitLength") > 1 Then
                        Select Case UCase(ColGetIt.Item("ScrType"))
                            Case "EV"
                                Session.Item("evScrType") = "EV"
                                RegisterStartupScript("OpenNewWindow", ColGetIt.Item("PageType"))
                            Case "N"
                                RegisterStartupScript("OpenNewWindow", ColGetIt.Item("PageType"))
                            Case Else
                                Response.Redirect(ColGetIt.Item("PageType"), False)
                        End Select
                    Else
                        Response.Redirect(ColGetIt.Item("PageType"), False)
                    End If
                    HdnPageQryStrVal.Value = StrStrQryStr
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    '''----------------------------------------------------------------------------
    ''' <Description>
    ''' It helps in changing the the values of the Item.It is used for changing the updation variable, operation tag and enity event variables.
    ''' Item Name and Item value should be passed to this function.
    ''' Additional parameter to this function is Append which should be passed as True if the Item value passed should be appended to the existing 
    ''' value otherwise it will be replaced.
    ''' </Description>
    ''' <Arguments>
    ''' Arguments Passed to this function
    ''' <Argument>ItemName</Argument>
    ''' <Argument>ItemValue</Argument>
    ''' <Argument>Append</Argument>
    ''' </Arguments>
    ''' --- End of Comments
    ''' ----------------------------------------------------------------------------
    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Try
            Dim StoredValue As Object
            Dim intMaxCnt As Integer
            Dim intCntVar As Integer

            intMaxCnt = UBound(ColnEntVar)
            For intCntVar = 0 To intMaxCnt
                If ColnEntVar(intCntVar)("NAME") = ItemName Then
                    StoredValue = ColnEntVar(intCntVar).Item("INNERTEXT")
                    ColnEntVar(intCntVar).Remove("INNERTEXT")
                    If Append Then
                        ColnEntVar(intCntVar).Add(StoredValue + ItemValue, "INNERTEXT")
                    Else
                        ColnEntVar(intCntVar).Add(ItemValue, "INNERTEXT")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Function


    '''----------------------------------------------------------------------------
    ''' <Description>
    ''' It fetches the value of the variable which is passed as parameter. It runs a loop to scan the existing 
    ''' collection variable and picks up its value.
    ''' </Description>
    ''' <Arguments>
    ''' Arguments Passed to this function
    ''' <Argument>ItemName</Argument>
    ''' </Arguments>
    ''' <Return>
    ''' Return Value from this function
    ''' <Return>Return value based on the parameter </Return>
    ''' </Return>
    ''' --- End of Comments
    ''' ----------------------------------------------------------------------------
    Public Function FnRtnColValue(ByVal ItemName As String) As String
        Try
            Dim StoredValue As String = ""
            Dim intMaxCnt As Integer
            Dim intCntVar As Integer

            If Not IsNothing(ColnEntVar) Then
                intMaxCnt = UBound(ColnEntVar)
                For intCntVar = 0 To intMaxCnt
                    If ColnEntVar(intCntVar).Item("NAME") = ItemName Then
                        StoredValue = ColnEntVar(intCntVar).Item("INNERTEXT")
                        Exit For
                    End If
                Next
            End If
            Return StoredValue
        Catch
            Throw
        End Try
    End Function


    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Dim objXMLDom As XmlDocument
        Dim objERRMSGElmt As XmlNode
        Dim intTypeCnt As Integer

        Try
            objXMLDom = New XmlDocument
            objXMLDom.LoadXml(StrXML)
            objERRMSGElmt = objXMLDom.SelectSingleNode("ERRMSG")
            intTypeCnt = objERRMSGElmt.SelectNodes("*[translate(name(), 'abcdefghijklmnopqrstuvwxyz', 'ABCDEFGHIJKLMNOPQRSTUVWXYZ') = '" & UCase(MsgType) & "']").Count

            If intTypeCnt > 0 Then
                FnIsMsgTypeExist = True
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnMsgBoxSettings(ByVal XDoc As XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Try
            Dim xNode As XmlElement
            xNode = XDoc.SelectSingleNode("ERRMSG").Item("MSGBOXSET")
            StrBtnType = xNode.Item("BTNTYPE").InnerText
            StrDefFocus = xNode.Item("DEFFOCUS").InnerText
            StrDefEvent = xNode.Item("DEFEVENT").InnerText
            xNode = Nothing
        Catch
            Throw
        End Try
    End Function

    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)

        Try
            Dim objXMLDom As XmlDocument
            Dim xElmtERRMSG As XmlNode
            Dim StrErrButtons, StrErrDefFocus, StrErrDefEvnt, strscript, strCnfrmMsg As String
            objXMLDom = New XmlDocument
            objXMLDom.LoadXml(StrRtnErrMsg)
            xElmtERRMSG = objXMLDom.SelectSingleNode("ERRMSG")
            If xElmtERRMSG.SelectNodes("MSGBOXSET").Count > 0 Then
                FnMsgBoxSettings(objXMLDom, StrErrButtons, StrErrDefFocus, StrErrDefEvnt)
            Else
                Select Case Action
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "PB", "Z", "AP", "P"
                        StrErrButtons = "ok"
                        StrErrDefFocus = "ok"
                        StrErrDefEvnt = "ok"
                    Case "C", "A", "E"
                        If FnIsMsgTypeExist(StrRtnErrMsg, UCase("BRExceptions")) Then
                            StrRtnErrMsg = FnSetTagValue(StrRtnErrMsg, "MSGVALUE", objTdll.FNReadResource("P038", strlang, "MSG"))
                            StrErrButtons = "yesno"
                            StrErrDefFocus = "yes"
                            StrErrDefEvnt = "no"
                        Else
                            StrErrButtons = "ok"
                            StrErrDefFocus = "ok"
                            StrErrDefEvnt = "ok"
                        End If
                    Case "CN"
                        If blnHasChildPage Then
                            strCnfrmMsg = objTdll.FNReadResource("P039", strlang, "MSG")
                            StrErrButtons = "yesno"
                            StrErrDefFocus = "yes"
                            StrErrDefEvnt = "yes"
                        Else
                            StrErrButtons = "ok"
                            StrErrDefFocus = "ok"
                            StrErrDefEvnt = "ok"
                        End If
                End Select
            End If
            If Action = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "" Then
                FnRetriveFromDs()
            Else
                strscript = "<SCRIPT language='javascript'>FnDispMsg('" & HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) & "','','','" & StrErrButtons & "', 'Alert',true,'" & StrErrDefFocus & "','" & StrErrDefEvnt & "','" & HttpUtility.JavaScriptStringEncode(strCnfrmMsg) & "');"
                If AfterTbAction And FnIsMsgTypeExist(StrRtnErrMsg, UCase("Process")) Then
                    Dim StrScrType As String
                    If ViewState("ScrType") <> Nothing Then
                        StrScrType = ViewState("ScrType")
                    Else
                        If blnHasChildPage Then
                            StrScrType = "Y"
                        Else
                            StrScrType = "N"
                        End If
                    End If
                    HdnScrType.Value = Trim(StrScrType)
                    strscript = strscript & "FnAfterTBaction('" & Trim(StrScrType) & "');"
                ElseIf FnIsMsgTypeExist(StrRtnErrMsg, UCase("Validations")) Then
                    ToolTxt.Value = ViewState("PreTBAction")
                    Dim StrScrType As String
                    If ViewState("ScrType") <> Nothing Then
                        StrScrType = ViewState("ScrType")
                    Else
                        If blnHasChildPage Then
                            StrScrType = "Y"
                        Else
                            StrScrType = "N"
                        End If
                    End If
                    HdnScrType.Value = Trim(StrScrType)
                    strscript = strscript & "objTB.Build('" & Trim(StrScrType) & "');objTB.fnChangeTBBtn('" & Trim(StrScrType) & "');"
                End If
                strscript += "</SCRIPT>"
                RegisterStartupScript("ErrorMsg", strscript)
                ViewState("StrRtnErrMsg") = StrRtnErrMsg
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Dim objdom As XmlDocument
        Dim oElement As XmlElement
        Try
            objdom = New XmlDocument
            objdom.LoadXml(XMLStr)
            oElement = objdom.GetElementsByTagName(TagName).Item(0)
            oElement.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") + value
            Return objdom.InnerXml
        Catch
            Throw
        End Try
    End Function

    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Dim objdom As XmlDocument
        Dim ONode As XmlNodeList
        Try
            objdom = New XmlDocument
            objdom.LoadXml(Str)
            ONode = objdom.GetElementsByTagName(TagName)
            If ONode.Count > 0 Then
                Return ONode.Item(0).InnerXml
            Else
                Return ""
            End If
        Catch
            Throw
        End Try
    End Function


#End Region

#Region "Transaction Related"
    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        Try
            Dim StrAr() As String
            ReDim StrAr(4)
            StrAr = Split(Value, "|")
            If StrAr.Length >= ForMenuOrScreenOrPathOrRights Then
                Return StrAr(ForMenuOrScreenOrPathOrRights - 1)
            Else
                Return ""
            End If
        Catch
            Throw
        End Try
    End Function


    Private Function FnGetUnAuthorizedId(ByVal MenuId As String, ByVal KeyFields As String)
        Try
            Dim arrUnAuthorizedId(2) As String
            Dim unqId As String = Session("UNQID")
            arrUnAuthorizedId = objUIFunctions.FnGetUnAuthorizedId(unqId, MenuId, KeyFields)
            Return arrUnAuthorizedId
        Catch
            Throw
        End Try
    End Function

#End Region
End Class
