Imports System.Xml
Imports System.Web
Imports System.Web.UI
Imports CustInfo
Imports WELNONOFRW.FRW

Partial Public Class UL_DivPayment_Add
    Inherits System.Web.UI.Page


#Region "Local Functions"

    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            Dim MenuId As String = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1)
            Dim ScreenId As String = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 2)
            Dim MenuPath As String = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 3)
            Dim MenuAccRights As String = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 4)

            If Me.ToolTxt.Value.Trim = "G" Then
                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                End If

                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(ScreenId & "CALLED", "G")
                    FnChangeColValues("evOprtnTag", "G") 'Draft
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & MenuAccRights & "&MID=" & MenuId & "&SCR=" & ScreenId & "&MPT=" & MenuPath & "&SCRTYP=" + StrScrType + "&CHILD=" & "YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & MenuAccRights & "&MID=" & MenuId & "&SCR=" & ScreenId & "&MPT=" & MenuPath & "&SCRTYP=" + StrScrType, False)
                    End If
                    Exit Function
                End If

                FnChangeColValues("evOprtnTag", "G") 'Draft
                ProcGetDraftAction()
                AsgnEntColintoStorage()
                AsgnDsfldsintoSession()
            ElseIf Me.ToolTxt.Value.Trim = "H" Then
                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                End If

                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(ScreenId & "CALLED", "H")
                    FnChangeColValues("evOprtnTag", "H") 'History
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & MenuAccRights & "&MID=" & MenuId & "&SCR=" & ScreenId & "&MPT=" & MenuPath & "&SCRTYP=" + StrScrType + "&CHILD=" & "YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & MenuAccRights & "&MID=" & MenuId & "&SCR=" & ScreenId & "&MPT=" & MenuPath & "&SCRTYP=" + StrScrType, False)
                    End If


                    Exit Function
                End If

                FnChangeColValues("evOprtnTag", "H") 'History
                ProcGetHistoryAction()
                AsgnEntColintoStorage()
                AsgnDsfldsintoSession()
            ElseIf Me.ToolTxt.Value.Trim = "U" Then
                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                End If

                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(ScreenId & "CALLED", "U")
                    FnChangeColValues("evOprtnTag", "U") 'Unauthorised
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & MenuAccRights & "&MID=" & MenuId & "&SCR=" & ScreenId & "&MPT=" & MenuPath & "&SCRTYP=" + StrScrType + "&CHILD=" & "YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & MenuAccRights & "&MID=" & MenuId & "&SCR=" & ScreenId & "&MPT=" & MenuPath & "&SCRTYP=" + StrScrType, False)
                    End If
                    Exit Function
                End If

                FnChangeColValues("evOprtnTag", "U") 'Unauthorised
                ProcGetUnauthorised()
                AsgnEntColintoStorage()
                AsgnDsfldsintoSession()
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnGetIt()
        Try
            Dim StrValue As String = Request.Form("txtGetIt").ToUpper()
            Dim ColGetIt As New Collection
            Dim HdnValPath As String = ""

            ColGetIt = objUIFunctions.FnGetItCommon(StrValue, FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 2), Session("evUsrId"), Session("evJobRole"))

            If IsNothing(ColGetIt) = True Then
                SetFocus("txtGetIt")
                Exit Function
            Else
                Session("BtnTriggered") = "btnGetIt"

                If ColGetIt("HasValues") = -1 Then

                    HdnValPath = Me.HdnPageQryStrVal.Value
                    Me.HdnPageQryStrVal.Value = ColGetIt("MnuId") + "|"
                    Me.HdnPageQryStrVal.Value += ColGetIt("ScreenId") + "|"
                    Me.HdnPageQryStrVal.Value += ColGetIt("MenuPath") + "|"
                    Me.HdnPageQryStrVal.Value += ColGetIt("AccessRights")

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
                    Me.HdnPageQryStrVal.Value = HdnValPath
                End If
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "User Defined Functions"

    Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Try
            Dim iCntr, LoopCnt As Integer
            Dim objValue As Object

            LoopCnt = UBound(ColnEntVar)

            For iCntr = 0 To LoopCnt
                If (ColnEntVar(iCntr)("NAME") = ItemName) Then
                    objValue = ColnEntVar(iCntr)("INNERTEXT")
                    ColnEntVar(iCntr).Remove("INNERTEXT")
                    If (Append = True) Then
                        ColnEntVar(iCntr).Add(objValue + ItemValue, "INNERTEXT")
                    Else
                        ColnEntVar(iCntr).Add(ItemValue, "INNERTEXT")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Function

    Function FnRtnColValue(ByVal ItemName As String) As String
        Try
            Dim iCntr, LoopCnt As Integer
            Dim strReturnValue As String

            strReturnValue = ""
            If Not (IsNothing(ColnEntVar)) Then
                LoopCnt = UBound(ColnEntVar)

                For iCntr = 0 To LoopCnt
                    If (ColnEntVar(iCntr)("NAME") = ItemName) Then
                        strReturnValue = ColnEntVar(iCntr)("INNERTEXT")
                        Exit For
                    End If
                Next
            End If
            Return strReturnValue
        Catch
            Throw
        End Try
    End Function

    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Dim NodeCount As Integer
        Dim Xdoc As XmlDocument
        Dim RootNode As XmlNode
        Try

            Xdoc = New XmlDocument
            Xdoc.XmlResolver = Nothing
            Xdoc.LoadXml(StrXML)

            RootNode = Xdoc.SelectSingleNode("ERRMSG")
            NodeCount = RootNode.SelectNodes("*[translate(name(), 'abcdefghijklmnopqrstuvwxyz', 'ABCDEFGHIJKLMNOPQRSTUVWXYZ') = '" & UCase(MsgType) & "']").Count
            If NodeCount > 0 Then Return True
        Catch
            Throw
        End Try
    End Function

    Private Function FnMsgBoxSettings(ByVal XDoc As XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Dim objXmlElement As XmlElement
        Try
            objXmlElement = XDoc.SelectSingleNode("ERRMSG")("MSGBOXSET")
            StrBtnType = objXmlElement.Item("BTNTYPE").InnerText
            StrDefFocus = objXmlElement.Item("DEFFOCUS").InnerText
            StrDefEvent = objXmlElement.Item("DEFEVENT").InnerText
            objXmlElement = Nothing
        Catch
            Throw
        End Try
    End Function

    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        Dim StrScript, ButtonType, DefFocus, DefEvent, ChildMsg, strCurScrType As String
        Try
            Dim Xdoc As New XmlDocument
            Xdoc.XmlResolver = Nothing
            Xdoc.LoadXml(StrRtnErrMsg)
            Dim RootNode As XmlNode = Xdoc.SelectSingleNode("ERRMSG")
            If RootNode.SelectNodes("MSGBOXSET").Count > 0 Then
                FnMsgBoxSettings(Xdoc, ButtonType, DefFocus, DefEvent)
            Else
                Select Case Action
                    Case "F", "V", "D", "N"
                        ButtonType = "ok"
                        DefFocus = "ok"
                        DefEvent = "ok"
                    Case "M", "R", "H", "G", "U", "PB", "Z", "AP", "P"
                        ButtonType = "ok"
                        DefFocus = "ok"
                        DefEvent = "ok"
                    Case "C", "A", "E"
                        If FnIsMsgTypeExist(StrRtnErrMsg, UCase("BRExceptions")) Then
                            StrRtnErrMsg = FnSetTagValue(StrRtnErrMsg, "MSGVALUE", objTdll.FNReadResource("P038", strlang, "MSG"))
                            ButtonType = "yesno"
                            DefFocus = "yes"
                            DefEvent = "no"
                        Else
                            ButtonType = "ok"
                            DefFocus = "ok"
                            DefEvent = "ok"
                        End If

                    Case "CN"
                        If (blnHasChildPage) Then
                            ChildMsg = objTdll.FNReadResource("P039", strlang, "MSG")
                            ButtonType = "yesno"
                            DefFocus = "yes"
                            DefEvent = "yes"
                        Else
                            ButtonType = "ok"
                            DefFocus = "ok"
                            DefEvent = "ok"
                        End If
                End Select

            End If

            If Action = "E" And (FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "") Then
                FnRetriveFromDs()
            Else
                StrScript = "<SCRIPT language='javascript'>FnDispMsg('" + HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) + "','','','" + ButtonType + "', 'Alert',true,'" + DefFocus + "','" + DefEvent + "','" + HttpUtility.JavaScriptStringEncode(ChildMsg) + "');"
                If AfterTbAction = True And FnIsMsgTypeExist(StrRtnErrMsg, UCase("Process")) Then
                    If ViewState("ScrType") <> Nothing Then
                        strCurScrType = ViewState("ScrType")
                    ElseIf (blnHasChildPage = True) Then
                        strCurScrType = "Y"
                    Else
                        strCurScrType = "N"
                    End If
                    Me.HdnScrType.Value = Trim(strCurScrType)
                    StrScript = StrScript + "FnAfterTBaction('" & Trim(strCurScrType) & "');"
                ElseIf (FnIsMsgTypeExist(StrRtnErrMsg, UCase("Validations"))) Then
                    Me.ToolTxt.Value = ViewState("PreTBAction")
                    If ViewState("ScrType") <> Nothing Then
                        strCurScrType = ViewState("ScrType")
                    ElseIf (blnHasChildPage = True) Then
                        strCurScrType = "Y"
                    Else
                        strCurScrType = "N"
                    End If
                    Me.HdnScrType.Value = Trim(strCurScrType)
                    StrScript = StrScript + "objTB.Build('" & Trim(strCurScrType) & "');" + "objTB.fnChangeTBBtn('" & Trim(strCurScrType) & "');"
                End If
                StrScript = StrScript + "</SCRIPT>"
                RegisterStartupScript("ErrorMsg", StrScript)

                ViewState("StrRtnErrMsg") = StrRtnErrMsg
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Try
            Dim Xdoc As New XmlDocument
            Xdoc.XmlResolver = Nothing
            Xdoc.LoadXml(XMLStr)

            Dim xmlele As XmlElement = Xdoc.GetElementsByTagName(TagName).Item(0)
            xmlele.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") & value

            Return Xdoc.InnerXml
        Catch
            Throw
        End Try
    End Function

    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Try
            Dim Xdoc As New XmlDocument
            Dim xmlNoneList As XmlNodeList
            Xdoc.XmlResolver = Nothing
            Xdoc.LoadXml(Str)
            xmlNoneList = Xdoc.GetElementsByTagName(TagName)

            If xmlNoneList.Count > 0 Then
                Return xmlNoneList(0).InnerXml
            End If
            Return ""
        Catch
            Throw
        End Try
    End Function

    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        Try
            Dim StrArr(4) As String
            StrArr = Split(Value, "|")
            If StrArr.Length >= ForMenuOrScreenOrPathOrRights Then
                Return StrArr(ForMenuOrScreenOrPathOrRights - 1)
            End If
            Return ""
        Catch
            Throw
        End Try
    End Function

    Private Function FnGetUnAuthorizedId(ByVal MenuId As String, ByVal KeyFields As String)
        Try
            Dim StrRtnInfo(2) As String
            Dim UnqId As String
            UnqId = Session("UNQID")
            StrRtnInfo = objUIFunctions.FnGetUnAuthorizedId(UnqId, MenuId, KeyFields)
            Return StrRtnInfo
        Catch
            Throw
        End Try
    End Function
#End Region

End Class
