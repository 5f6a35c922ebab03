Imports System.Web.UI


Imports System.Web.UI.WebControls

Partial Public Class UL_MultiInstrumentIssuance_Add
    Inherits System.Web.UI.Page


#Region " Global Toolbar settings"

    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Dim strMnuId As String
        Dim StrScrId As String
        Dim strMPT As String
        Dim strAccRgt As String
        Try


            strMnuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            strMPT = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            strAccRgt = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            Select Case ToolTxt.Value.Trim
                Case "G"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId & "CALLED", "G")
                        FnChangeColValues("evOprtnTag", "G", False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAccRgt & "&MID=" & strMnuId & "&SCR=" & StrScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAccRgt & "&MID=" & strMnuId & "&SCR=" & StrScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", "G", False)
                        ProcGetDraftAction()
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                    End If
                Case "H"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId & "CALLED", "H")
                        FnChangeColValues("evOprtnTag", "H", False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAccRgt & "&MID=" & strMnuId & "&SCR=" & StrScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAccRgt & "&MID=" & strMnuId & "&SCR=" & StrScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", "H", False)
                        ProcGetHistoryAction()
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                    End If

                Case "U"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId & "CALLED", "U")
                        FnChangeColValues("evOprtnTag", "U", False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAccRgt & "&MID=" & strMnuId & "&SCR=" & StrScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAccRgt & "&MID=" & strMnuId & "&SCR=" & StrScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", "U", False)
                        ProcGetUnauthorised()
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                    End If

            End Select
        Catch
            Throw
        End Try
    End Function

#End Region


    Private Function FnGetIt()
        Dim strGetIt As String
        Dim ColGetIt As Collection
        Dim strCurrentField As String
        Try
            strGetIt = Request.Form("txtGetIt").ToUpper
            ColGetIt = New Collection
            ColGetIt = objUIFunctions.FnGetItCommon(strGetIt, FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), Session("evUsrId"), Session("evJobRole"))
            If IsNothing(ColGetIt) = True Then
                SetFocus("txtGetIt")
                Exit Function
            End If
            Session("BtnTriggered") = "btnGetIt"

            If (ColGetIt("HasValues") = True) Then
                strCurrentField = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = ColGetIt("MnuId") + "|"
                HdnPageQryStrVal.Value += ColGetIt("ScreenId") + "|"
                HdnPageQryStrVal.Value += ColGetIt("MenuPath") + "|"
                HdnPageQryStrVal.Value += ColGetIt("AccessRights")
                Session(ColGetIt("ScreenId") & "CALLED") = ColGetIt("ScrAcronym") + StrSeperator
                Session(ColGetIt("ScreenId") & "CALLED") += ColGetIt("ScrType") + StrSeperator
                Session(ColGetIt("ScreenId") & "CALLED") += ColGetIt("Mode") + StrSeperator
                Session(ColGetIt("ScreenId") & "CALLED") += ColGetIt("KeyFields")
                Session(ColGetIt("ScreenId") & "PrntTlBarAXN") = ColGetIt("Mode")
                If ColGetIt("SplitLength") > 1 Then
                    Select Case UCase(ColGetIt("ScrType"))
                        Case "EV"
                            Session("evScrType") = "EV"
                            RegisterStartupScript("OpenNewWindow", ColGetIt("PageType"))
                        Case "N"
                            RegisterStartupScript("OpenNewWindow", ColGetIt("PageType"))
                        Case Else
                            Response.Redirect(ColGetIt("PageType"), False)
                    End Select
                Else
                    Response.Redirect(ColGetIt("PageType"), False)
                End If

                HdnPageQryStrVal.Value = strCurrentField
            End If
        Catch
            Throw
        End Try
    End Function

#Region "   Collection Handling"

    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Dim ctr As Integer
        Dim StrInnerVal As Object
        Try
            For ctr = 0 To UBound(ColnEntVar)
                If ColnEntVar(ctr)("NAME") = ItemName Then
                    StrInnerVal = ColnEntVar(ctr)("INNERTEXT")
                    ColnEntVar(ctr).Remove("INNERTEXT")
                    If Append = True Then
                        ColnEntVar(ctr).Add(StrInnerVal + ItemValue, "INNERTEXT")
                    Else
                        ColnEntVar(ctr).Add(ItemValue, "INNERTEXT")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Function

    Public Function FnRtnColValue(ByVal ItemName As String) As String
        Dim ctr As Integer
        Try
            FnRtnColValue = ""
            If IsNothing(ColnEntVar) = False Then
                For ctr = 0 To UBound(ColnEntVar)
                    If ColnEntVar(ctr)("NAME") = ItemName Then
                        FnRtnColValue = ColnEntVar(ctr)("INNERTEXT")
                        Exit For
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Show Err Msg In Message Box"

    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Dim objXMlRead As System.Xml.XmlDocument
        Dim objXmlNode As System.Xml.XmlNode
        Dim cntNode As Integer
        Try
            objXMlRead = New System.Xml.XmlDocument
            objXMlRead.LoadXml(StrXML)
            objXmlNode = objXMlRead.SelectSingleNode("ERRMSG")
            cntNode = objXmlNode.SelectNodes("*[translate(name(), 'abcdefghijklmnopqrstuvwxyz', 'ABCDEFGHIJKLMNOPQRSTUVWXYZ') = '" & UCase(MsgType) & "']").Count()
            If cntNode > 0 Then
                FnIsMsgTypeExist = True
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnMsgBoxSettings(ByVal XDoc As System.Xml.XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Dim XNode As System.Xml.XmlElement
        Try
            XNode = XDoc.SelectSingleNode("ERRMSG").Item("MSGBOXSET")
            StrBtnType = XNode.Item("BTNTYPE").InnerText
            StrDefFocus = XNode.Item("DEFFOCUS").InnerText
            StrDefEvent = XNode.Item("DEFEVENT").InnerText
            XNode = Nothing
        Catch
            Throw
        End Try
    End Function

    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        Dim objMsgBoxScript As String
        Dim StrDefEvent As String
        Dim StrDefFocus As String
        Dim StrBtnType As String
        Dim StrChildMsg As String
        Dim blnShow As Boolean
        Try
            Dim objXMlRead As New System.Xml.XmlDocument
            objXMlRead.LoadXml(StrRtnErrMsg)
            Dim objXMlNode As System.Xml.XmlNode
            objXMlNode = objXMlRead.SelectSingleNode("ERRMSG")
            Dim cntNode As Integer
            cntNode = objXMlNode.SelectNodes("MSGBOXSET").Count()
            If cntNode > 0 Then
                FnMsgBoxSettings(objXMlRead, StrBtnType, StrDefFocus, StrDefEvent)
            Else
                Select Case Action
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "PB", "Z", "AP", "P"
                        StrBtnType = "ok"
                        StrDefFocus = "ok"
                        StrDefEvent = "ok"

                    Case "C", "A", "E"
                        blnShow = FnIsMsgTypeExist(StrRtnErrMsg, UCase("BRExceptions"))
                        If (blnShow = True) Then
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
                            StrChildMsg = objTdll.FNReadResource("P039", strlang, "MSG")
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
                Exit Function
            End If
            objMsgBoxScript = "<SCRIPT language='javascript'>" + "FnDispMsg(" + "'" + HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) + "','','','" + StrBtnType + "', " + "'Alert',true,'" + StrDefFocus + "','" + StrDefEvent + "','" + HttpUtility.JavaScriptStringEncode(StrChildMsg) + "');"
            If AfterTbAction = True And FnIsMsgTypeExist(StrRtnErrMsg, UCase("Process")) = True Then
                Dim strCurScrType As String
                If ViewState("ScrType") <> Nothing Then
                    strCurScrType = ViewState("ScrType")
                ElseIf blnHasChildPage = True Then
                    strCurScrType = "Y"
                Else
                    strCurScrType = "N"
                End If
                HdnScrType.Value = Trim(strCurScrType)
                objMsgBoxScript += "FnAfterTBaction('" + Trim(strCurScrType) + "');"
            ElseIf FnIsMsgTypeExist(StrRtnErrMsg, UCase("Validations")) = True Then
                ToolTxt.Value = ViewState("PreTBAction")
                Dim strCurScrType As String
                If ViewState("ScrType") <> Nothing Then
                    strCurScrType = ViewState("ScrType")
                ElseIf blnHasChildPage = True Then
                    strCurScrType = "Y"
                Else
                    strCurScrType = "N"
                End If
                HdnScrType.Value = Trim(strCurScrType)
                objMsgBoxScript += "objTB.Build('" + Trim(strCurScrType) + "');" + "objTB.fnChangeTBBtn('" + Trim(strCurScrType) + "');"
            End If
            objMsgBoxScript += "</SCRIPT>"
            RegisterStartupScript("ErrorMsg", objMsgBoxScript)
            ViewState("StrRtnErrMsg") = StrRtnErrMsg
        Catch
            Throw

        End Try
    End Function

    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Try
            Dim objXMlRead As New System.Xml.XmlDocument
            objXMlRead.LoadXml(XMLStr)
            Dim TagElmt As System.Xml.XmlElement
            Dim elementList As System.Xml.XmlNodeList
            elementList = objXMlRead.GetElementsByTagName(TagName)
            TagElmt = elementList.Item(0)

            TagElmt.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") + value
            Return objXMlRead.InnerXml
        Catch
            Throw
        End Try
    End Function

    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Try
            Dim objXML As New System.Xml.XmlDocument
            objXML.LoadXml(Str)
            Dim objNodeList As System.Xml.XmlNodeList
            objNodeList = objXML.GetElementsByTagName(TagName)
            If objNodeList.Count > 0 Then
                Return objNodeList(0).InnerXml
            Else
                Return ""
            End If
        Catch
            Throw
        End Try
    End Function

#End Region

    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        Dim strValues(4) As String
        Try
            strValues = Split(Value, "|")
            If strValues.Length() < ForMenuOrScreenOrPathOrRights Then
                Return ""
            Else
                Return strValues(ForMenuOrScreenOrPathOrRights - 1)
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnGetUnAuthorizedId(ByVal MenuId As String, ByVal KeyFields As String)
        Dim StrAuthCodes(2) As String
        Dim StrUserCode As String
        Try
            StrUserCode = CType(Session("UNQID"), String)
            StrAuthCodes = objUIFunctions.FnGetUnAuthorizedId(StrUserCode, MenuId, KeyFields)
            Return StrAuthCodes
        Catch
            Throw
        End Try
    End Function

End Class
