Imports TTAUTH
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Collections.ObjectModel
Imports WELNONOFRW.FRW
Imports OM_CustInfo.OM.CustInfo

Partial Class UL_AdvacateCreation_Add : Inherits System.Web.UI.Page

#Region "Page Level Variables"

#End Region

#Region "Controls"

#End Region

#Region "TB FNGHU"
    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            Dim strModuleId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            Dim StrScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            Dim StrMPT As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            Dim StrAcr As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            Select Case ToolTxt.Value.Trim()
                Case "G"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId & "CALLED", "G")
                        FnChangeColValues("evOprtnTag", "G")
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & strModuleId & "&SCR=" & StrScrId & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & strModuleId & "&SCR=" & StrScrId & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", "G")
                        ProcGetDraftAction()
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                    End If
                Case "H"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId & "CALLED", "H")
                        FnChangeColValues("evOprtnTag", "H")
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & strModuleId & "&SCR=" & StrScrId & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & strModuleId & "&SCR=" & StrScrId & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", "H")
                        ProcGetHistoryAction()
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                    End If
                Case "U"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId & "CALLED", "U")
                        FnChangeColValues("evOprtnTag", "U")
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & strModuleId & "&SCR=" & StrScrId & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & strModuleId & "&SCR=" & StrScrId & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", "U")
                        ProcGetUnauthorised()
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                    End If
            End Select
        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Function FnGetIt()
        Try
            Dim strItemCd As String = Request.Form("txtGetIt").ToUpper()
            'Code to handle  button click functionality of control txtGetIt
            Dim ColGetItAttribs As New Collection
            ColGetItAttribs = objUIFunctions.FnGetItCommon(strItemCd, FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), Session("evUsrId"), Session("evJobRole"))
            If IsNothing(ColGetItAttribs) Then
                Call SetFocus("txtGetIt")
                Exit Function
            End If
            Session("BtnTriggered") = "btnGetIt"
            If ColGetItAttribs("HasValues") = -1 Then
                Dim strOldPageQryStrVal As String = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = ColGetItAttribs("MnuId") + "|"
                HdnPageQryStrVal.Value += ColGetItAttribs("ScreenId") + "|"
                HdnPageQryStrVal.Value += ColGetItAttribs("MenuPath") + "|"
                HdnPageQryStrVal.Value += ColGetItAttribs("AccessRights")
                Session.Item(ColGetItAttribs("ScreenId") & "CALLED") = ColGetItAttribs("ScrAcronym") + StrSeperator
                Session.Item(ColGetItAttribs("ScreenId") & "CALLED") += ColGetItAttribs("ScrType") + StrSeperator
                Session.Item(ColGetItAttribs("ScreenId") & "CALLED") += ColGetItAttribs("Mode") + StrSeperator
                Session.Item(ColGetItAttribs("ScreenId") & "CALLED") += ColGetItAttribs("KeyFields")
                Session.Item(ColGetItAttribs("ScreenId") & "PrntTlBarAXN") = ColGetItAttribs("Mode")
                If ColGetItAttribs("SplitLength") > 1 Then
                    Select Case UCase(ColGetItAttribs("ScrType"))
                        Case "EV"
                            Session("evScrType") = "EV"
                            RegisterStartupScript("OpenNewWindow", ColGetItAttribs("PageType"))
                        Case "N"
                            RegisterStartupScript("OpenNewWindow", ColGetItAttribs("PageType"))
                        Case Else
                            Response.Redirect(ColGetItAttribs("PageType"), False)
                    End Select
                Else
                    Response.Redirect(ColGetItAttribs("PageType"), False)
                End If
                HdnPageQryStrVal.Value = strOldPageQryStrVal
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

#End Region

#Region "Set Change to Col of the screen"

    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Try
            Dim i As Integer
            Dim StrTagValue
            For i = 0 To UBound(ColnEntVar)
                If ColnEntVar(i)("NAME") = ItemName Then
                    StrTagValue = ColnEntVar(i)("INNERTEXT")
                    ColnEntVar(i).Remove("INNERTEXT")
                    If Append Then
                        ColnEntVar(i).Add(StrTagValue + ItemValue, "INNERTEXT")
                    Else
                        ColnEntVar(i).Add(ItemValue, "INNERTEXT")
                    End If
                End If
            Next
        Catch ex As Exception
            Throw
        End Try
    End Function
    Public Function FnRtnColValue(ByVal ItemName As String) As String
        Try
            'Function Rrturn the value from the Coln stored for individual fields
            FnRtnColValue = ""
            If Not IsNothing(ColnEntVar) Then
                Dim i, ILen As Integer
                ILen = UBound(ColnEntVar)
                For i = 0 To ILen
                    If ColnEntVar(i)("NAME") = ItemName Then
                        FnRtnColValue = ColnEntVar(i)("INNERTEXT")
                        Exit Function
                    End If
                Next
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region "Error,Msg and Ttextbox Code"

    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Try
            Dim objXmlDOC As New System.Xml.XmlDocument
            Dim objErrNode As System.Xml.XmlNode
            Dim MsgCount As Integer

            objXmlDOC.LoadXml(StrXML)
            objErrNode = objXmlDOC.SelectSingleNode("ERRMSG")
            MsgCount = objErrNode.SelectNodes("*[translate(name(), 'abcdefghijklmnopqrstuvwxyz', 'ABCDEFGHIJKLMNOPQRSTUVWXYZ') = '" & UCase(MsgType) & "']").Count
            If MsgCount > 0 Then
                Return True
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    'MsgBox Settings
    Private Function FnMsgBoxSettings(ByVal XDoc As System.Xml.XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Try
            Dim objErrNode As System.Xml.XmlElement
            objErrNode = XDoc.SelectSingleNode("ERRMSG")("MSGBOXSET")
            StrBtnType = objErrNode("BTNTYPE").InnerText
            StrDefFocus = objErrNode("DEFFOCUS").InnerText
            StrDefEvent = objErrNode("DEFEVENT").InnerText
            objErrNode = Nothing
        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        Try
            Dim objXmlDOC As New System.Xml.XmlDocument
            Dim objErrNode As System.Xml.XmlNode
            Dim StrScript As String
            Dim StrBtnType, StrDefFocus, StrDefEvent, StrCnfText As String
            objXmlDOC.LoadXml(StrRtnErrMsg)
            objErrNode = objXmlDOC.SelectSingleNode("ERRMSG")

            If objErrNode.SelectNodes("MSGBOXSET").Count > 0 Then
                Call FnMsgBoxSettings(objXmlDOC, StrBtnType, StrDefFocus, StrDefEvent)
            Else
                Select Case Action
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "PB", "Z", "AP", "P" 'PB = Post Button Click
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
                        If blnHasChildPage Then
                            StrCnfText = objTdll.FNReadResource("P039", strlang, "MSG")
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
                Call FnRetriveFromDs()
            Else
                StrScript = "<SCRIPT language='javascript'>FnDispMsg('" & HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) & "','','','" & StrBtnType & "', 'Alert',true,'" & StrDefFocus & "','" & StrDefEvent & "','" & HttpUtility.JavaScriptStringEncode(StrCnfText) & "');"
                If AfterTbAction And FnIsMsgTypeExist(StrRtnErrMsg, UCase("Process")) = True Then
                    Dim StrScrType As String
                    If Not Me.ViewState("ScrType") = Nothing Then
                        StrScrType = Me.ViewState("ScrType")
                    Else
                        If blnHasChildPage Then
                            StrScrType = "Y"
                        Else
                            StrScrType = "N"
                        End If
                    End If
                    HdnScrType.Value = Trim(StrScrType)
                    StrScript = StrScript + "FnAfterTBaction('" & Trim(StrScrType) & "');"
                ElseIf FnIsMsgTypeExist(StrRtnErrMsg, UCase("Validations")) = True Then
                    ToolTxt.Value = Me.ViewState("PreTBAction")
                    Dim StrScrType As String
                    If Not Me.ViewState("ScrType") = Nothing Then
                        StrScrType = Me.ViewState("ScrType")
                    Else
                        If blnHasChildPage Then
                            StrScrType = "Y"
                        Else
                            StrScrType = "N"
                        End If
                    End If
                    HdnScrType.Value = Trim(StrScrType)
                    StrScript = StrScript + "objTB.Build('" & Trim(StrScrType) & "');" & "objTB.fnChangeTBBtn('" & Trim(StrScrType) & "');"
                End If
                StrScript = StrScript + "</SCRIPT>"
                Call RegisterStartupScript("ErrorMsg", StrScript)
                Me.ViewState("StrRtnErrMsg") = StrRtnErrMsg
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Dim objXmlDOC As New System.Xml.XmlDocument
        Dim innerXmlNode As System.Xml.XmlElement
        Try
            objXmlDOC.LoadXml(XMLStr)
            innerXmlNode = objXmlDOC.GetElementsByTagName(TagName).Item(0)
            innerXmlNode.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") + value
            Return objXmlDOC.InnerXml
        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Dim objXmlDOC As New System.Xml.XmlDocument
        Dim objXLn As System.Xml.XmlNodeList
        Try
            objXmlDOC.LoadXml(Str)
            objXLn = objXmlDOC.GetElementsByTagName(TagName)
            If objXLn.Count > 0 Then
                Return objXLn(0).InnerXml
            Else
                Return ""
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        Dim StrTemp() As String
        Try
            ReDim StrTemp(4)
            StrTemp = Split(Value, "|")
            If StrTemp.Length >= ForMenuOrScreenOrPathOrRights Then
                FnRetPageHdnVal = StrTemp(ForMenuOrScreenOrPathOrRights - 1)
            Else
                FnRetPageHdnVal = ""
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function


    Private Function FnGetUnAuthorizedId(ByVal MenuId As String, ByVal KeyFields As String)

        Try
            Dim StrArrUnAuthId(2) As String
            Dim strUnqId As String = Session("UNQID")

            StrArrUnAuthId = objUIFunctions.FnGetUnAuthorizedId(strUnqId, MenuId, KeyFields)
            Return StrArrUnAuthId
        Catch ex As Exception
            Throw
        End Try
    End Function


#End Region

End Class
