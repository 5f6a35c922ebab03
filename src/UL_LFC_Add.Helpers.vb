Imports System.Xml
Imports WELNONOFRW.FRW
Imports OM_CustInfo
Partial Public Class UL_LFC_Add
    Inherits System.Web.UI.Page

    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False) As Object

        Try
            Dim StrMenuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            Dim StrScrID As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            Dim StrMptId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            Dim StrACR As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            If ToolTxt.Value.Trim = "G" Then

                If Not blnFrmShowMsg Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                End If

                If FnRtnColValue("evOprtnTag") = "V" Then

                    Session.Add(StrScrID & "CALLED", "G")
                    FnChangeColValues("evOprtnTag", "G")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMenuId & "&SCR=" & StrScrID & "&MPT=" & StrMptId & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMenuId & "&SCR=" & StrScrID & "&MPT=" & StrMptId & "&SCRTYP=" & StrScrType, False)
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
                    Session.Add(StrScrID & "CALLED", "H")
                    FnChangeColValues("evOprtnTag", "H")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMenuId & "&SCR=" & StrScrID & "&MPT=" & StrMptId & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMenuId & "&SCR=" & StrScrID & "&MPT=" & StrMptId & "&SCRTYP=" & StrScrType, False)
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
                    Session.Add(StrScrID & "CALLED", "U")
                    FnChangeColValues("evOprtnTag", "U")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMenuId & "&SCR=" & StrScrID & "&MPT=" & StrMptId & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMenuId & "&SCR=" & StrScrID & "&MPT=" & StrMptId & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "U")
                    ProcGetUnauthorised()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If

            End If

        Catch ex As Exception
            Throw
        End Try

    End Function

    Private Function FnGetIt()
        Try
            Dim StrGetIt As String = Request.Form("txtGetIt").ToUpper
            Dim ColData As Collection
            ColData = New Collection
            ColData = objUIFunctions.FnGetItCommon(StrGetIt, FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), Session("evUsrId"), Session("evJobRole"))

            If IsNothing(ColData) Then
                SetFocus("txtGetIt")
                Exit Function
            End If
            Session("BtnTriggered") = "btnGetIt"

            If ColData.Item("HasValues") = -1 Then
                Dim strTmp As String = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = ColData.Item("MnuId") + "|"
                HdnPageQryStrVal.Value += ColData.Item("ScreenId") + "|"
                HdnPageQryStrVal.Value += ColData.Item("MenuPath") + "|"
                HdnPageQryStrVal.Value += ColData.Item("AccessRights")

                Session.Item(ColData.Item("ScreenId") & "CALLED") = ColData.Item("ScrAcronym") + StrSeperator
                Session.Item(ColData.Item("ScreenId") & "CALLED") += ColData.Item("ScrType") + StrSeperator
                Session.Item(ColData.Item("ScreenId") & "CALLED") += ColData.Item("Mode") + StrSeperator

                Session.Item(ColData.Item("ScreenId") & "CALLED") += ColData.Item("KeyFields")

                Session.Item(ColData.Item("ScreenId") & "PrntTlBarAXN") = ColData.Item("Mode")

                If ColData.Item("SplitLength") > 1 Then
                    Select Case UCase(ColData.Item("ScrType"))
                        Case "EV"
                            Session("evScrType") = "EV"
                            RegisterStartupScript("OpenNewWindow", ColData.Item("PageType"))
                        Case "N"
                            RegisterStartupScript("OpenNewWindow", ColData.Item("PageType"))
                        Case Else
                            Response.Redirect(ColData.Item("PageType"), False)
                    End Select
                Else
                    Response.Redirect(ColData.Item("PageType"), False)
                End If

                HdnPageQryStrVal.Value = strTmp

            End If

        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Try
            Dim iColn As Integer
            Dim iUbound As Integer = UBound(ColnEntVar)
            Dim StrTmpVal As Object
            For iColn = 0 To iUbound

                If ColnEntVar(iColn).Item("NAME") = ItemName Then
                    StrTmpVal = ColnEntVar(iColn).Item("INNERTEXT")
                    ColnEntVar(iColn).Remove("INNERTEXT")
                    If Append Then
                        ColnEntVar(iColn).Add(StrTmpVal + ItemValue, "INNERTEXT")
                    Else
                        ColnEntVar(iColn).Add(ItemValue, "INNERTEXT")
                    End If
                End If
            Next

        Catch ex As Exception
            Throw
        End Try


    End Function

    Public Function FnRtnColValue(ByVal ItemName As String) As String
        Try
            Dim iColn As Integer
            Dim iUbound As Int32
            FnRtnColValue = ""
            If Not IsNothing(ColnEntVar) Then
                iUbound = UBound(ColnEntVar)
                For iColn = 0 To iUbound
                    If ColnEntVar(iColn).Item("NAME") = ItemName Then
                        Return ColnEntVar(iColn).Item("INNERTEXT")
                    End If
                Next
            End If

        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Try
            Dim XDoc As New XmlDocument
            XDoc.XmlResolver = Nothing

            XDoc.LoadXml(StrXML)

            Dim CurXmlNode As XmlNode
            CurXmlNode = XDoc.SelectSingleNode("ERRMSG")

            Dim count As Integer
            count = CurXmlNode.SelectNodes("*[translate(name(), 'abcdefghijklmnopqrstuvwxyz', 'ABCDEFGHIJKLMNOPQRSTUVWXYZ') = '" & UCase(MsgType) & "']").Count
            If count > 0 Then
                FnIsMsgTypeExist = True
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Function FnMsgBoxSettings(ByVal XDoc As XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Try
            Dim CurXmlNode As XmlElement
            CurXmlNode = XDoc.SelectSingleNode("ERRMSG")("MSGBOXSET")

            StrBtnType = CurXmlNode("BTNTYPE").InnerText
            StrDefFocus = CurXmlNode("DEFFOCUS").InnerText
            StrDefEvent = CurXmlNode("DEFEVENT").InnerText

            CurXmlNode = Nothing
        Catch ex As Exception
            Throw
        End Try
    End Function
    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        Dim Str As String
        Dim StrDefEvent As String
        Dim StrDefFocus As String
        Dim StrBtnTyp As String
        Dim strCurScrType As String
        Dim StrMsg As String
        Try

            Dim XDoc As New XmlDocument
            Dim CurXmlNode As XmlNode

            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(StrRtnErrMsg)
            CurXmlNode = XDoc.SelectSingleNode("ERRMSG")
            If CurXmlNode.SelectNodes("MSGBOXSET").Count > 0 Then
                FnMsgBoxSettings(XDoc, StrBtnTyp, StrDefFocus, StrDefEvent)
            Else
                Select Case Action
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "PB", "Z", "AP", "P"
                        StrBtnTyp = "ok"
                        StrDefFocus = "ok"
                        StrDefEvent = "ok"
                    Case "C", "A", "E"
                        If FnIsMsgTypeExist(StrRtnErrMsg, UCase("BRExceptions")) Then
                            StrRtnErrMsg = FnSetTagValue(StrRtnErrMsg, "MSGVALUE", objTdll.FNReadResource("P038", strlang, "MSG"))
                            StrBtnTyp = "yesno"
                            StrDefFocus = "yes"
                            StrDefEvent = "no"
                        Else
                            StrBtnTyp = "ok"
                            StrDefFocus = "ok"
                            StrDefEvent = "ok"
                        End If
                    Case "CN"
                        'Childs Show Message Need To Be Shown Here If We Have Child Related For
                        'This Particular Screen Based On Any Condition.
                        'Enter in Which Case Message Need To Be Shown To the Client
                        If blnHasChildPage Then
                            StrMsg = objTdll.FNReadResource("P039", strlang, "MSG")
                            StrBtnTyp = "yesno"
                            StrDefFocus = "yes"
                            StrDefEvent = "yes"
                        Else
                            StrBtnTyp = "ok"
                            StrDefFocus = "ok"
                            StrDefEvent = "ok"
                        End If
                End Select
            End If
            If Action = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "" Then
                FnRetriveFromDs()
            Else
                Str = "<SCRIPT language='javascript'>FnDispMsg('" + HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) + "','','','" + StrBtnTyp + "', 'Alert',true,'" + StrDefFocus + "','" + StrDefEvent + "','" + HttpUtility.JavaScriptStringEncode(StrMsg) + "');"
                If AfterTbAction And FnIsMsgTypeExist(StrRtnErrMsg, UCase("Process")) Then
                    If ViewState.Item("ScrType") <> Nothing Then
                        strCurScrType = ViewState.Item("ScrType")
                    Else
                        If blnHasChildPage Then
                            strCurScrType = "Y"
                        Else
                            strCurScrType = "N"
                        End If
                    End If
                    HdnScrType.Value = Trim(strCurScrType)
                    Str += "FnAfterTBaction('" + Trim(strCurScrType) + "');"
                ElseIf FnIsMsgTypeExist(StrRtnErrMsg, UCase("Validations")) Then
                    ToolTxt.Value = ViewState.Item("PreTBAction")
                    If ViewState.Item("ScrType") <> Nothing Then
                        strCurScrType = ViewState.Item("ScrType")
                    Else
                        If blnHasChildPage Then
                            strCurScrType = "Y"
                        Else
                            strCurScrType = "N"
                        End If
                    End If
                    HdnScrType.Value = Trim(strCurScrType)
                    Str += "objTB.Build('" + Trim(strCurScrType) + "');objTB.fnChangeTBBtn('" + Trim(strCurScrType) + "');"
                End If

                Str += "</SCRIPT>"

                RegisterStartupScript("ErrorMsg", Str)
                ViewState("StrRtnErrMsg") = StrRtnErrMsg
            End If

        Catch ex As Exception
            Throw
        End Try
    End Function
    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Try
            Dim XDoc As New XmlDocument
            Dim CurXmlNode As XmlElement

            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(XMLStr)
            CurXmlNode = XDoc.GetElementsByTagName(TagName).Item(0)
            CurXmlNode.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") + value
            FnSetTagValue = XDoc.InnerXml
        Catch ex As Exception
            Throw
        End Try
    End Function
    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Try
            Dim XDoc As New XmlDocument
            Dim XNodLst As XmlNodeList
            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(Str)
            XNodLst = XDoc.GetElementsByTagName(TagName)
            If XNodLst.Count > 0 Then
                FnGetTagValue = XNodLst(0).InnerXml
            Else
                FnGetTagValue = ""
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function
    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        Try
            Dim StrTmpAraay(4) As String
            StrTmpAraay = Split(Value, "|")

            If StrTmpAraay.Length < ForMenuOrScreenOrPathOrRights Then
                FnRetPageHdnVal = ""
            Else
                FnRetPageHdnVal = StrTmpAraay(ForMenuOrScreenOrPathOrRights - 1)
            End If

        Catch ex As Exception
            Throw
        End Try
    End Function
    Private Function FnGetUnAuthorizedId(ByVal MenuId As String, ByVal KeyFields As String)
        Try
            Dim StrRetunVal(2) As String
            Dim StrSessionId As String = Session("UNQID")
            StrRetunVal = objUIFunctions.FnGetUnAuthorizedId(StrSessionId, MenuId, KeyFields)
            Return StrRetunVal

        Catch ex As Exception
            Throw
        End Try
    End Function
End Class
