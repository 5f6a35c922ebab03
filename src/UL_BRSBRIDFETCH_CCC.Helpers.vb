Imports System.Xml
Imports WELNONOFRW.FRW

Partial Public Class UL_BRSBRIDFETCH_CCC
    Inherits System.Web.UI.Page
#Region "   INTERFACE OBJECT DECLARATIONS "
#End Region

#Region " Control Events "

    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            Dim MenuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            Dim ScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            Dim MenuPath As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            Dim ACRights As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            Select Case (ToolTxt.Value.Trim)
                Case "G"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(ScrId & "CALLED", "G")
                        FnChangeColValues("evOprtnTag", "G")
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & ACRights & "&MID=" & MenuId & "&SCR=" & ScrId & "&MPT=" & MenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & ACRights & "&MID=" & MenuId & "&SCR=" & ScrId & "&MPT=" & MenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", "G")
                        ProcGetDraftAction()
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                    End If
                Case "H"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(ScrId & "CALLED", "H")
                        FnChangeColValues("evOprtnTag", "H")
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & ACRights & "&MID=" & MenuId & "&SCR=" & ScrId & "&MPT=" & MenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & ACRights & "&MID=" & MenuId & "&SCR=" & ScrId & "&MPT=" & MenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", "H")
                        ProcGetHistoryAction()
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                    End If
                Case "U"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(ScrId & "CALLED", "U")
                        FnChangeColValues("evOprtnTag", "U")
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & ACRights & "&MID=" & MenuId & "&SCR=" & ScrId & "&MPT=" & MenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & ACRights & "&MID=" & MenuId & "&SCR=" & ScrId & "&MPT=" & MenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", "U")
                        ProcGetUnauthorised()
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                    End If
            End Select
        Catch
            Throw
        End Try
    End Function
    Private Function FnGetIt()
        Try
            Dim StrGetItValue As String = Request.Form("txtGetIt").ToUpper
            Dim objGIValueDet As New Collection 'Object Collection which contains Universal value details
            objGIValueDet = objUIFunctions.FnGetItCommon(StrGetItValue, FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), Session("evUsrId"), Session("evJobRole"))

            If IsNothing(objGIValueDet) Then
                SetFocus("txtGetIt")
                Exit Function
            End If

            Session("BtnTriggered") = "btnGetIt"

            If objGIValueDet("HasValues") = -1 Then
                Dim StrOldPageQryStrVal As String = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = objGIValueDet("MnuId") + "|"
                HdnPageQryStrVal.Value += objGIValueDet("ScreenId") + "|"
                HdnPageQryStrVal.Value += objGIValueDet("MenuPath") + "|"
                HdnPageQryStrVal.Value += objGIValueDet("AccessRights")

                Session(objGIValueDet("ScreenId") & "CALLED") = objGIValueDet("ScrAcronym") + StrSeperator
                Session(objGIValueDet("ScreenId") & "CALLED") += objGIValueDet("ScrType") + StrSeperator
                Session(objGIValueDet("ScreenId") & "CALLED") += objGIValueDet("Mode") + StrSeperator
                Session(objGIValueDet("ScreenId") & "CALLED") += objGIValueDet("KeyFields")

                Session(objGIValueDet("ScreenId") & "PrntTlBarAXN") = objGIValueDet("Mode")
                If objGIValueDet("SplitLength") > 1 Then
                    Select Case UCase(objGIValueDet("ScrType"))
                        Case "EV"
                            Session("evScrType") = "EV"
                            RegisterStartupScript("OpenNewWindow", objGIValueDet("PageType"))
                        Case "N"
                            RegisterStartupScript("OpenNewWindow", objGIValueDet("PageType"))
                        Case Else
                            Response.Redirect(objGIValueDet("PageType"), False)
                    End Select
                Else
                    Response.Redirect(objGIValueDet("PageType"), False)
                End If
                HdnPageQryStrVal.Value = StrOldPageQryStrVal
            End If
        Catch
            Throw
        End Try
    End Function

#End Region

#Region " Collections Functions"
    'COLLECTION FUNCTIONS
    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Try

            Dim CountCol As Integer
            Dim ColCount As Integer
            Dim ObjOldValue As Object
            ColCount = UBound(ColnEntVar)
            For CountCol = 0 To ColCount
                If ColnEntVar(CountCol).Item("NAME") = ItemName Then
                    ObjOldValue = ColnEntVar(CountCol).Item("INNERTEXT")
                    ColnEntVar(CountCol).Remove("INNERTEXT")
                    If Append = True Then
                        ColnEntVar(CountCol).Add(ObjOldValue + ItemValue, "INNERTEXT")
                    Else
                        ColnEntVar(CountCol).Add(ItemValue, "INNERTEXT")
                    End If

                End If
            Next

        Catch
            Throw
        End Try
    End Function
    Public Function FnRtnColValue(ByVal ItemName As String) As String
        Try
            Dim CountCol As Integer
            Dim ColCount As Integer
            FnRtnColValue = ""
            If Not IsNothing(ColnEntVar) Then
                ColCount = UBound(ColnEntVar)
                For CountCol = 0 To ColCount
                    If ColnEntVar(CountCol).Item("NAME") = ItemName Then
                        FnRtnColValue = ColnEntVar(CountCol).Item("INNERTEXT")
                        Exit Function
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function

#End Region

    'Function to check the particular Msg type exist or not. False indicates No Msgs for the particular msgtype.
    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Try
            Dim XDoc As New XmlDocument
            XDoc.LoadXml(StrXML)
            Dim MsgCount As Integer
            Dim Xnode As XmlNode
            Xnode = XDoc.SelectSingleNode("ERRMSG")
            MsgCount = Xnode.SelectNodes("*[translate(name(), 'abcdefghijklmnopqrstuvwxyz', 'ABCDEFGHIJKLMNOPQRSTUVWXYZ') = '" & UCase(MsgType) & "']").Count
            If MsgCount > 0 Then Return True
        Catch
            Throw
        End Try
    End Function
    Private Function FnMsgBoxSettings(ByVal XDoc As XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Try
            Dim xNodeMsgSub As XmlElement
            xNodeMsgSub = XDoc.SelectSingleNode("ERRMSG").Item("MSGBOXSET")
            StrBtnType = xNodeMsgSub.Item("BTNTYPE").InnerText
            StrDefFocus = xNodeMsgSub.Item("DEFFOCUS").InnerText
            StrDefEvent = xNodeMsgSub.Item("DEFEVENT").InnerText
            xNodeMsgSub = Nothing
        Catch
            Throw
        End Try
    End Function

    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        Try
            Dim ValScr As String
            Dim StrConfirmation As String
            Dim StrBtnType As String, StrDefFocus As String, StrDefEvent As String
            Dim StrScrType As String

            Dim XDoc As New XmlDocument
            XDoc.LoadXml(StrRtnErrMsg)
            Dim xNodeMsgMain As XmlNode
            Dim NodeCount As Integer
            xNodeMsgMain = XDoc.SelectSingleNode("ERRMSG")
            NodeCount = xNodeMsgMain.SelectNodes("MSGBOXSET").Count
            If NodeCount > 0 Then
                FnMsgBoxSettings(XDoc, StrBtnType, StrDefFocus, StrDefEvent)
            Else
                Select Case Action
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "PB", "Z", "AP", "P"
                        StrBtnType = "ok"
                        StrDefFocus = "ok"
                        StrDefEvent = "ok"
                    Case "C", "A", "E"
                        If FnIsMsgTypeExist(StrRtnErrMsg, UCase("BRExceptions")) = True Then
                            StrRtnErrMsg = FnSetTagValue(StrRtnErrMsg, "MSGVALUE", objTdll.FNReadResource("P038", strlang, "MSG"))
                            StrBtnType = "yesno"
                            StrDefFocus = "yes"
                            StrDefEvent = "no"
                        Else
                            StrBtnType = "ok"
                            StrDefFocus = "ok"
                            StrDefEvent = "ok"
                        End If
                    Case "CN"
                        If blnHasChildPage = True Then
                            StrConfirmation = objTdll.FNReadResource("P039", strlang, "MSG")
                            StrBtnType = "yesno"
                            StrDefFocus = "yes"
                            StrDefEvent = "yes"
                        Else
                            StrBtnType = "ok"
                            StrDefFocus = "ok"
                            StrDefEvent = "ok"
                        End If
                End Select
            End If
            If Action = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "" Then
                FnRetriveFromDs()
            Else
                ValScr = "<SCRIPT language='javascript'>FnDispMsg('" & HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) & "','','','" & StrBtnType & "', 'Alert',true,'" & StrDefFocus & "','" & StrDefEvent & "','" & HttpUtility.JavaScriptStringEncode(StrConfirmation) & "');"
                If AfterTbAction = True And FnIsMsgTypeExist(StrRtnErrMsg, UCase("Process")) = True Then

                    If ViewState("ScrType") <> Nothing Then
                        StrScrType = ViewState("ScrType")
                    Else
                        If blnHasChildPage = True Then
                            StrScrType = "Y"
                        Else
                            StrScrType = "N"
                        End If
                    End If
                    HdnScrType.Value = Trim(StrScrType)
                    ValScr = ValScr & "FnAfterTBaction('" & Trim(StrScrType) & "');"
                ElseIf FnIsMsgTypeExist(StrRtnErrMsg, UCase("Validations")) = True Then
                    ToolTxt.Value = ViewState("PreTBAction")
                    If ViewState("ScrType") <> Nothing Then
                        StrScrType = ViewState("ScrType")
                    Else
                        If blnHasChildPage = True Then
                            StrScrType = "Y"
                        Else
                            StrScrType = "N"
                        End If
                    End If
                    HdnScrType.Value = Trim(StrScrType)
                    ValScr = ValScr & "objTB.Build('" & Trim(StrScrType) & "');objTB.fnChangeTBBtn('" & Trim(StrScrType) & "');"
                End If
                ValScr = ValScr & "</SCRIPT>"
                RegisterStartupScript("ErrorMsg", ValScr)

                ViewState("StrRtnErrMsg") = StrRtnErrMsg
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Try
            Dim xmldoc1 As New XmlDocument
            xmldoc1.LoadXml(XMLStr)
            Dim NewElement As XmlElement
            NewElement = xmldoc1.GetElementsByTagName(TagName).Item(0)
            NewElement.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") & value
            Return xmldoc1.InnerXml
        Catch
            Throw
        End Try
    End Function
    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Try
            Dim xmldoc1 As New XmlDocument
            xmldoc1.LoadXml(Str)
            Dim NewElement As XmlNodeList
            NewElement = xmldoc1.GetElementsByTagName(TagName)
            If NewElement.Count > 0 Then
                FnGetTagValue = NewElement.Item(0).InnerXml
            Else
                FnGetTagValue = ""
            End If
        Catch
            Throw
        End Try
    End Function
    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        Try
            Dim ReturnArray(4) As String
            ReturnArray = Split(Value, "|")
            If ReturnArray.Length >= ForMenuOrScreenOrPathOrRights Then
                Return ReturnArray(ForMenuOrScreenOrPathOrRights - 1)
            Else
                Return ""
            End If

        Catch
            Throw
        End Try
    End Function
    Private Function FnGetUnAuthorizedId(ByVal MenuId As String, ByVal KeyFields As String)
        Try
            Dim StrUnAuthId(2) As String
            Dim UnqId As String = Session("UNQID")
            StrUnAuthId = objUIFunctions.FnGetUnAuthorizedId(UnqId, MenuId, KeyFields)
            Return StrUnAuthId
        Catch
            Throw
        End Try
    End Function

End Class
