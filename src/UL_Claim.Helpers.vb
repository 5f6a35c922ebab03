#Region "Imports"

Imports WELNONOFRW.FRW.TTAuditTrail
Imports System.Xml
#End Region

Partial Public Class UL_Claim
    Inherits System.Web.UI.Page



#Region "Protected Variables"

#End Region


    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            Dim StrMnuId, StrScrId, StrScrPath, StrAcr As String
            StrMnuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            StrScrPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            StrAcr = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            If ToolTxt.Value.Trim = "G" Then
                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(CType(Session.Item("UNQID"), String), "Screen", CType(Session.Item("evUsrId"), String), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                End If

                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScrId & "CALLED", "G")
                    FnChangeColValues("evOprtnTag", "G")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrScrPath & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrScrPath, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "G")
                    ProcGetDraftAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim = "H" Then
                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(CType(Session.Item("UNQID"), String), "Screen", CType(Session.Item("evUsrId"), String), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                End If

                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScrId & "CALLED", "H")
                    FnChangeColValues("evOprtnTag", "H")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrScrPath & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrScrPath, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "H")
                    ProcGetHistoryAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If

            ElseIf ToolTxt.Value.Trim = "U" Then
                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(CType(Session.Item("UNQID"), String), "Screen", CType(Session.Item("evUsrId"), String), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                End If

                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScrId & "CALLED", "U")
                    FnChangeColValues("evOprtnTag", "U")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrScrPath & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrScrPath, False)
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

    Private Function FnGetIt()
        Try
            Dim strGetIt As String
            Dim ColGetIt As Collection

            strGetIt = Request.Form("txtGetIt").ToUpper

            ColGetIt = New Collection
            ColGetIt = objUIFunctions.FnGetItCommon(strGetIt, FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), _
                                              CType(Session("evUsrId"), String), CType(Session("evJobRole"), String))
            If IsNothing(ColGetIt) Then
                SetFocus("txtGetIt")
                Exit Function
            End If

            Session("BtnTriggered") = "btnGetIt"
            'Check whether the collection contains any values
            If ColGetIt("HasValues") = -1 Then
                Dim StrTmp As String
                StrTmp = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = ColGetIt("MnuId") + "|"
                HdnPageQryStrVal.Value += (ColGetIt("ScreenId") + "|")
                HdnPageQryStrVal.Value += (ColGetIt("MenuPath") + "|")
                HdnPageQryStrVal.Value += (ColGetIt("AccessRights"))

                Session.Item(ColGetIt("ScreenId") & "CALLED") = ColGetIt("ScrAcronym") + StrSeperator
                Session.Item(ColGetIt("ScreenId") & "CALLED") += ColGetIt("ScrType") + StrSeperator
                Session.Item(ColGetIt("ScreenId") & "CALLED") += ColGetIt("Mode") + StrSeperator
                Session.Item(ColGetIt("ScreenId") & "CALLED") += ColGetIt("KeyFields")
                Session.Item(ColGetIt("ScreenId") & "PrntTlBarAXN") = ColGetIt("Mode")

                If ColGetIt("SplitLength") > 1 Then
                    Select Case UCase(ColGetIt("ScrType"))
                        Case "EV"
                            Session.Item("evScrType") = "EV"
                            RegisterStartupScript("OpenNewWindow", ColGetIt("PageType"))
                        Case "N"
                            RegisterStartupScript("OpenNewWindow", ColGetIt("PageType"))
                        Case Else
                            Response.Redirect(ColGetIt("PageType"), False)
                    End Select
                Else
                    Response.Redirect(ColGetIt("PageType"), False)
                End If
                HdnPageQryStrVal.Value = StrTmp

            End If

        Catch
            Throw
        End Try
    End Function

#Region "Asgn"
    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Try
            Dim i, j As Integer
            Dim ObjOldValue As Object
            j = UBound(ColnEntVar)
            For i = 0 To j
                If ColnEntVar(i).Item("NAME") = ItemName Then
                    ObjOldValue = ColnEntVar(i).Item("INNERTEXT")
                    ColnEntVar(i).Remove("INNERTEXT")
                    If Append = True Then
                        ColnEntVar(i).Add(ObjOldValue + ItemValue, "INNERTEXT")
                    Else
                        ColnEntVar(i).Add(ItemValue, "INNERTEXT")

                    End If
                End If

            Next
        Catch
            Throw
        End Try
    End Function


    Public Function FnRtnColValue(ByVal ItemName As String) As String
        Try
            FnRtnColValue = ""
            Dim i, j As Integer
            If Not IsNothing(ColnEntVar) Then
                j = UBound(ColnEntVar)
                For i = 0 To j
                    If ColnEntVar(i)("NAME") = ItemName Then
                        FnRtnColValue = ColnEntVar(i)("INNERTEXT")
                        Exit For
                    End If
                Next
            End If

        Catch
            Throw
        End Try
    End Function


#End Region


#Region "XML Value ReTrival"
    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Dim Count As Integer
        Dim xmlThnNode, xmlChldNode As XmlNode
        Try
            Dim XDoc = New XmlDocument
            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(StrXML)
            xmlThnNode = XDoc.SelectSingleNode("ERRMSG")
            Count = xmlThnNode.SelectNodes("*[translate(name(), 'abcdefghijklmnopqrstuvwxyz', 'ABCDEFGHIJKLMNOPQRSTUVWXYZ') = '" & UCase(MsgType) & "']").Count
            If Count > 0 Then
                FnIsMsgTypeExist = True
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Msg box Settings"
    Private Function FnMsgBoxSettings(ByVal XDoc As XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Try
            Dim XmlEle As XmlElement
            XmlEle = XDoc.SelectSingleNode("ERRMSG")("MSGBOXSET")
            StrBtnType = XmlEle("BTNTYPE").InnerText
            StrDefFocus = XmlEle("DEFFOCUS").InnerText
            StrDefEvent = XmlEle("DEFEVENT").InnerText
            XmlEle = Nothing
        Catch
            Throw
        End Try
    End Function
#End Region


    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        Dim XDoc As XmlDocument
        Dim xmlThnNode As XmlNode
        Dim Strbtntype, strDefFocus, StrDefEvent, StrJs, StrScrTyp As String
        Try
            XDoc = New XmlDocument
            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(StrRtnErrMsg)
            xmlThnNode = XDoc.SelectSingleNode("ERRMSG")
            If xmlThnNode.SelectNodes("MSGBOXSET").Count > 0 Then
                FnMsgBoxSettings(XDoc, strDefFocus, StrDefEvent, Strbtntype)
            Else
                Select Case Action
                    Case "F", "V", "D"
                    Case "N", "M", "R", "H", "G", "U", "PB", "Z", "CN", "AP"
                        strDefFocus = "ok"
                        StrDefEvent = "ok"
                        Strbtntype = "ok"
                    Case "C", "A", "E"
                        Dim l As Boolean
                        l = FnIsMsgTypeExist(StrRtnErrMsg, UCase("BRExceptions"))
                        If l = True Then
                            StrRtnErrMsg = FnSetTagValue(StrRtnErrMsg, "MSGVALUE", " Do You Want to Continue? ")
                            strDefFocus = "yesno"
                            StrDefEvent = "yes"
                            Strbtntype = "no"
                        Else
                            strDefFocus = "ok"
                            StrDefEvent = "ok"
                            Strbtntype = "ok"
                        End If
                End Select
            End If
            If Action = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "" Then
                Call FnRetriveFromDs()
                Exit Function
            Else
                StrJs = "<SCRIPT language='javascript'>FnDispMsg('" & System.Web.HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) & "','','','" & System.Web.HttpUtility.JavaScriptStringEncode(strDefFocus) & "', 'Alert',true,'" & System.Web.HttpUtility.JavaScriptStringEncode(StrDefEvent) & "','" & System.Web.HttpUtility.JavaScriptStringEncode(Strbtntype) & "');"
            End If
            If AfterTbAction = True And FnIsMsgTypeExist(StrRtnErrMsg, UCase("Process")) = True Then
                If Not Me.ViewState("ScrType") = Nothing Then
                    StrScrTyp = Me.ViewState("ScrType")
                ElseIf blnHasChildPage = True Then
                    StrScrTyp = "Y"
                Else
                    StrScrTyp = "N"
                End If
                HdnScrType.Value = Trim(StrScrTyp)
                StrJs += "FnAfterTBaction('" & Trim(StrScrTyp) & "');"

            ElseIf FnIsMsgTypeExist(StrRtnErrMsg, UCase("Validations")) = True Then
                ToolTxt.Value = Me.ViewState("PreTBAction")
                If Not Me.ViewState("ScrType") = Nothing Then
                    StrScrTyp = Me.ViewState("ScrType")
                ElseIf blnHasChildPage = True Then
                    StrScrTyp = "Y"
                Else
                    StrScrTyp = "N"
                End If
                HdnScrType.Value = Trim(StrScrTyp)
                StrJs += "objTB.Build('" & Trim(StrScrTyp) & "');" & "objTB.fnChangeTBBtn('" & Trim(StrScrTyp) & "');"

            End If
            StrJs += "</SCRIPT>"
            RegisterStartupScript("ErrorMsg", StrJs)
            Me.ViewState("StrRtnErrMsg") = StrRtnErrMsg
        Catch
            Throw
        End Try
    End Function


    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Dim XDoc As XmlDocument
        Dim Elem As XmlElement
        Dim StrTmp As String
        Try
            XDoc = New XmlDocument
            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(XMLStr)
            Elem = CType(XDoc.GetElementsByTagName(TagName).Item(0), XmlElement)
            StrTmp = FnGetTagValue(XMLStr, "MSGVALUE") & value
            Elem.InnerXml = StrTmp
            Return XDoc.InnerXml
        Catch
            Throw
        End Try
    End Function

    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Dim XDoc As XmlDocument
        Dim xmlNList As XmlNodeList
        Try
            XDoc = New XmlDocument
            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(Str)
            xmlNList = XDoc.GetElementsByTagName(TagName)
            If xmlNList.Count > 0 Then
                FnGetTagValue = xmlNList(0).InnerXml
            Else
                FnGetTagValue = ""
            End If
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
            Else
                Return ""
            End If
        Catch
            Throw
        End Try
    End Function


    Private Function FnGetUnAuthorizedId(ByVal MenuId As String, ByVal KeyFields As String)
        Try
            Dim StrAuthID(2) As String
            StrAuthID = objUIFunctions.FnGetUnAuthorizedId(CType(Session.Item("UNQID"), String), MenuId, KeyFields)
            Return StrAuthID

        Catch
            Throw
        End Try
    End Function

    Private Function FnInitScrSessions()
        Try
            Dim StrTmp As String
            StrTmp = HdnPageQryStrVal.Value
            If Not Request.QueryString("MID") = "" Then
                HdnPageQryStrVal.Value = Request.QueryString("MID") + "|"
            Else
                HdnPageQryStrVal.Value = FnRetPageHdnVal(StrTmp, 1) + "|"
            End If

            If Not Request.QueryString("SCR") = "" Then
                HdnPageQryStrVal.Value += Request.QueryString("SCR") + "|"
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(StrTmp, 2) + "|"
            End If

            If Not Request.QueryString("MPT") = "" Then
                HdnPageQryStrVal.Value += Request.QueryString("MPT") + "|"
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(StrTmp, 3) + "|"
            End If

            If Not Request.QueryString("ACR") = "" Then
                HdnPageQryStrVal.Value += Request.QueryString("ACR")
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(StrTmp, 4)
            End If

            If Not FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) = "" Then
                HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            End If

        Catch
            Throw
        End Try
    End Function

End Class
