Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Xml
Imports System.Web.HttpContext
Imports WELNONO.OM.CustInfo
Imports WELNONOFRW.FRW.BE
Imports WELNONO.DAL.CustInfo
Imports WELNONOFRW.FRW.TTAuditTrail
Imports WELNONOFRW.FRW.TTENQFW

Partial Public Class UL_EmpMst_Add
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

#End Region

    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            Dim StrMnuId As String
            Dim StrScrNm As String
            Dim StrMnuPath As String
            Dim StrAcsRts As String
            StrMnuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            StrScrNm = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            StrMnuPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            StrAcsRts = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            If ToolTxt.Value.Trim = "G" Then
                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(CStr(Session("UNQID")), "Screen", CStr(Session("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScrNm & "CALLED", "G")
                    FnChangeColValues("evOprtnTag", "G")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcsRts & "&MID=" & StrMnuId & "&SCR=" & StrScrNm & "&MPT=" & StrMnuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcsRts & "&MID=" & StrMnuId & "&SCR=" & StrScrNm & "&MPT=" & StrMnuPath & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "G")
                    ProcGetDraftAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim = "H" Then
                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(CStr(Session("UNQID")), "Screen", CStr(Session("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScrNm & "CALLED", "H")
                    FnChangeColValues("evOprtnTag", "H")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcsRts & "&MID=" & StrMnuId & "&SCR=" & StrScrNm & "&MPT=" & StrMnuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcsRts & "&MID=" & StrMnuId & "&SCR=" & StrScrNm & "&MPT=" & StrMnuPath & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "H")
                    ProcGetHistoryAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim = "U" Then
                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(CStr(Session("UNQID")), "Screen", CStr(Session("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScrNm & "CALLED", "U")
                    FnChangeColValues("evOprtnTag", "U")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcsRts & "&MID=" & StrMnuId & "&SCR=" & StrScrNm & "&MPT=" & StrMnuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcsRts & "&MID=" & StrMnuId & "&SCR=" & StrScrNm & "&MPT=" & StrMnuPath & "&SCRTYP=" & StrScrType, False)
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
            Dim StrGTIn As String
            Dim ColGetItOutVar As Collection

            StrGTIn = Request.Form("txtGetIt").ToUpper
            ColGetItOutVar = New Collection
            ColGetItOutVar = objUIFunctions.FnGetItCommon(StrGTIn, FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), CStr(Session("evUsrId")), CStr(Session("evJobRole")))
            If IsNothing(ColGetItOutVar) Then
                SetFocus("txtGetIt")
                Exit Function
            End If
            Session("BtnTriggered") = "btnGetIt"
            If ColGetItOutVar("HasValues") = -1 Then
                Dim StrTmpPageQryStrVal As String
                StrTmpPageQryStrVal = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = ColGetItOutVar("MnuId") + "|"
                HdnPageQryStrVal.Value += ColGetItOutVar("ScreenId") + "|"
                HdnPageQryStrVal.Value += ColGetItOutVar("MenuPath") + "|"
                HdnPageQryStrVal.Value += ColGetItOutVar("AccessRights")
                Session.Item(ColGetItOutVar("ScreenId") & "CALLED") = ColGetItOutVar("ScrAcronym") + StrSeperator
                Session.Item(ColGetItOutVar("ScreenId") & "CALLED") += ColGetItOutVar("ScrType") + StrSeperator
                Session.Item(ColGetItOutVar("ScreenId") & "CALLED") += ColGetItOutVar("Mode") + StrSeperator
                Session.Item(ColGetItOutVar("ScreenId") & "CALLED") += ColGetItOutVar("KeyFields")

                Session.Item(ColGetItOutVar("ScreenId") & "PrntTlBarAXN") = ColGetItOutVar("Mode")

                If ColGetItOutVar("SplitLength") > 1 Then
                    If UCase(ColGetItOutVar("ScrType")) = "EV" Then
                        Session("evScrType") = "EV"
                        RegisterStartupScript("OpenNewWindow", ColGetItOutVar("PageType"))

                    ElseIf UCase(ColGetItOutVar("ScrType")) = "N" Then
                        RegisterStartupScript("OpenNewWindow", ColGetItOutVar("PageType"))
                    Else
                        Response.Redirect(ColGetItOutVar("PageType"), False)
                    End If
                Else
                    Response.Redirect(ColGetItOutVar("PageType"), False)
                End If
                HdnPageQryStrVal.Value = StrTmpPageQryStrVal
            End If

        Catch
            Throw
        End Try
    End Function

    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, _
                                      Optional ByVal Append As Boolean = False)
        Try
            Dim TmpStr As Object
            Dim intCntr As Integer
            Dim i As Integer
            i = UBound(ColnEntVar)
            For intCntr = 0 To i
                If ColnEntVar(intCntr).Item("NAME") = ItemName Then
                    TmpStr = ColnEntVar(intCntr).Item("INNERTEXT")
                    ColnEntVar(intCntr).Remove("INNERTEXT")
                    If Append Then
                        ColnEntVar(intCntr).Add(TmpStr + ItemValue, "INNERTEXT")
                    Else
                        ColnEntVar(intCntr).Add(ItemValue, "INNERTEXT")
                    End If
                End If
            Next

        Catch
            Throw
        End Try
    End Function

    Public Function FnRtnColValue(ByVal ItemName As String) As String
        Try
            Dim StrItmVal As String
            Dim intCntr As Integer
            Dim i As Integer
            StrItmVal = ""
            If Not IsNothing(ColnEntVar) Then
                i = UBound(ColnEntVar)
                For intCntr = 0 To i
                    If ColnEntVar(intCntr).Item("NAME") = ItemName Then
                        StrItmVal = ColnEntVar(intCntr).Item("INNERTEXT")
                        Exit For
                    End If
                Next
            End If
            Return StrItmVal

        Catch
            Throw
        End Try
    End Function

    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Dim XNode As XmlNode
        Dim IntCnt As Integer
        Try
            Dim XDoc As XmlDocument
            XDoc = New XmlDocument

            XDoc.LoadXml(StrXML)
            XNode = XDoc.SelectSingleNode("ERRMSG")
            IntCnt = XNode.SelectNodes("*[translate(name(), 'abcdefghijklmnopqrstuvwxyz', 'ABCDEFGHIJKLMNOPQRSTUVWXYZ') = '" & UCase(MsgType) & "']").Count
            If IntCnt > 0 Then
                FnIsMsgTypeExist = True
            End If

        Catch
            Throw
        End Try
    End Function

    Private Function FnMsgBoxSettings(ByVal XDoc As XmlDocument, ByRef StrBtnType As String, _
    ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Try
            Dim XmlElmt As XmlElement
            XmlElmt = XDoc.SelectSingleNode("ERRMSG")("MSGBOXSET")
            StrBtnType = XmlElmt("BTNTYPE").InnerText
            StrDefFocus = XmlElmt("DEFFOCUS").InnerText
            StrDefEvent = XmlElmt("DEFEVENT").InnerText
            XmlElmt = Nothing

        Catch
            Throw
        End Try
    End Function

    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        Try

            Dim XDoc As XmlDocument
            Dim XNode As XmlNode
            Dim StrDefEvent As String
            Dim StrDefFocus As String
            Dim StrBtnType As String
            Dim StrChildMsg As String
            XDoc = New XmlDocument
            XDoc.LoadXml(StrRtnErrMsg)
            XNode = XDoc.SelectSingleNode("ERRMSG")
            'Fn below uses xdoc for loadxml that need not be used again
            If XNode.SelectNodes("MSGBOXSET").Count > 0 Then
                FnMsgBoxSettings(XDoc, StrBtnType, StrDefFocus, StrDefEvent)
            Else
                Select Case Action
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "PB", "Z", "AP", "P"
                        StrBtnType = "ok"
                        StrDefFocus = "ok"
                        StrDefEvent = "ok"
                    Case "C", "A", "E"
                        Dim IsMsgType As Boolean
                        IsMsgType = FnIsMsgTypeExist(StrRtnErrMsg, UCase("BRExceptions"))
                        If IsMsgType Then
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
            Else
                Dim StrScript As String

                StrScript = "<SCRIPT language='javascript'>FnDispMsg('" & System.Web.HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) & "','','','" & StrBtnType & "', 'Alert',true,'" & _
                StrDefFocus & "','" & StrDefEvent & "','" & System.Web.HttpUtility.JavaScriptStringEncode(StrChildMsg) & "');"

                If AfterTbAction And FnIsMsgTypeExist(StrRtnErrMsg, UCase("Process")) Then
                    Dim strAftrTbScrType As String
                    If ViewState("ScrType") <> Nothing Then
                        strAftrTbScrType = ViewState("ScrType")
                    Else
                        If blnHasChildPage Then
                            strAftrTbScrType = "Y"
                        Else
                            strAftrTbScrType = "N"
                        End If
                    End If
                    HdnScrType.Value = Trim(strAftrTbScrType)
                    StrScript += "FnAfterTBaction('" & Trim(strAftrTbScrType) & "');"
                Else
                    If FnIsMsgTypeExist(StrRtnErrMsg, UCase("Validations")) Then
                        ToolTxt.Value = ViewState("PreTBAction")
                        Dim strAftrTbScrType As String
                        If ViewState("ScrType") <> Nothing Then
                            strAftrTbScrType = ViewState("ScrType")
                        Else
                            If blnHasChildPage Then
                                strAftrTbScrType = "Y"
                            Else
                                strAftrTbScrType = "N"
                            End If
                        End If
                        HdnScrType.Value = Trim(strAftrTbScrType)
                        StrScript += "objTB.Build('" & Trim(strAftrTbScrType) & "');objTB.fnChangeTBBtn('" & Trim(strAftrTbScrType) & "');"
                    End If
                End If

                StrScript += "</SCRIPT>"
                RegisterStartupScript("ErrorMsg", StrScript)
                ViewState("StrRtnErrMsg") = StrRtnErrMsg
            End If

        Catch
            Throw
        End Try
    End Function

    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, _
                                          ByVal value As String) As String
        Try
            Dim objXMLDom As XmlDocument
            objXMLDom = New XmlDocument
            objXMLDom.LoadXml(XMLStr)
            Dim TagElmt As XmlElement
            TagElmt = objXMLDom.GetElementsByTagName(TagName).Item(0)
            TagElmt.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") & value
            FnSetTagValue = objXMLDom.InnerXml

        Catch
            Throw
        End Try
    End Function

    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Try
            Dim objXMLDom As XmlDocument
            objXMLDom = New XmlDocument
            objXMLDom.LoadXml(Str)
            Dim XmlNLst As XmlNodeList
            XmlNLst = objXMLDom.GetElementsByTagName(TagName)
            If XmlNLst.Count > 0 Then
                FnGetTagValue = XmlNLst(0).InnerXml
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
                FnRetPageHdnVal = StrArr(ForMenuOrScreenOrPathOrRights - 1)
            Else
                FnRetPageHdnVal = ""
            End If

        Catch
            Throw
        End Try
    End Function

    Private Function FnGetUnAuthorizedId(ByVal MenuId As String, ByVal KeyFields As String)
        Try
            Dim StrRtnArr(2) As String
            Dim StrUnqId As String
            StrUnqId = CStr(Session("UNQID"))
            StrRtnArr = objUIFunctions.FnGetUnAuthorizedId(StrUnqId, MenuId, KeyFields)
            Return StrRtnArr

        Catch
            Throw
        End Try
    End Function
End Class
