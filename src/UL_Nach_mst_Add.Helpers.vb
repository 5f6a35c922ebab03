Imports System.Xml
Imports System.Data.SqlClient
Imports System.Web.HttpContext
Imports TTUtils.TTText
Imports OM_CustInfo.OM_Nach_LinkMstOp
Imports DAL_CustInfo.DAL_Nach_LinkMstOpClient
Imports WELNONOFRW.FRW.TTAuditTrail
Imports TTDate.TTDateWeb


Partial Public Class UL_Nach_mst_Add
    Inherits System.Web.UI.Page

    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            Dim StrMnuId As String
            Dim StrScrId As String
            Dim StrMnuPath As String
            Dim StrActRights As String
            StrMnuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            StrMnuPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            StrActRights = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            If ToolTxt.Value.Trim = "G" Then
                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(System.DateTime.Now.Date, Global_asax.DateFormat), "GetDraft")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add([StrScrId] & "CALLED", "G")
                    FnChangeColValues("evOprtnTag", "G")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & [StrActRights] & "&MID=" & [StrMnuId] & "&SCR=" & [StrScrId] & "&MPT=" & [StrMnuPath] & "&SCRTYP=" & [StrScrType] & "&CHILD=" & "YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & [StrActRights] & "&MID=" & [StrMnuId] & "&SCR=" & [StrScrId] & "&MPT=" & [StrMnuPath] & "&SCRTYP=" & [StrScrType], False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "G")
                    ProcGetDraftAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim = "H" Then
                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(System.DateTime.Now.Date, Global_asax.DateFormat), "History")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add([StrScrId] & "CALLED", "H")
                    FnChangeColValues("evOprtnTag", "H")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & [StrActRights] & "&MID=" & [StrMnuId] & "&SCR=" & [StrScrId] & "&MPT=" & [StrMnuPath] & "&SCRTYP=" & [StrScrType] & "&CHILD=" & "YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & [StrActRights] & "&MID=" & [StrMnuId] & "&SCR=" & [StrScrId] & "&MPT=" & [StrMnuPath] & "&SCRTYP=" & [StrScrType], False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "H")
                    ProcGetHistoryAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim = "U" Then
                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(System.DateTime.Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add([StrScrId] & "CALLED", "U")
                    FnChangeColValues("evOprtnTag", "U")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & [StrActRights] & "&MID=" & [StrMnuId] & "&SCR=" & [StrScrId] & "&MPT=" & [StrMnuPath] & "&SCRTYP=" & [StrScrType] & "&CHILD=" & "YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & [StrActRights] & "&MID=" & [StrMnuId] & "&SCR=" & [StrScrId] & "&MPT=" & [StrMnuPath] & "&SCRTYP=" & [StrScrType], False)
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
            Dim StrItemToFind As String = Request.Form("txtGetIt").ToUpper
            Dim colReturnVals As New Collection
            colReturnVals = objUIFunctions.FnGetItCommon(StrItemToFind, FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), Session("evUsrId"), Session("evJobRole"))
            If Not IsNothing(colReturnVals) Then
                Session("BtnTriggered") = "btnGetIt"
                If colReturnVals("HasValues") = -1 Then
                    Dim TmpStr As String = HdnPageQryStrVal.Value
                    HdnPageQryStrVal.Value = colReturnVals("MnuId") + "|"
                    HdnPageQryStrVal.Value += colReturnVals("ScreenId") + "|"
                    HdnPageQryStrVal.Value += colReturnVals("MenuPath") + "|"
                    HdnPageQryStrVal.Value += colReturnVals("AccessRights")
                    Session(colReturnVals("ScreenId") & "CALLED") = colReturnVals("ScrAcronym") + StrSeperator
                    Session(colReturnVals("ScreenId") & "CALLED") += colReturnVals("ScrType") + StrSeperator
                    Session(colReturnVals("ScreenId") & "CALLED") += colReturnVals("Mode") + StrSeperator
                    Session(colReturnVals("ScreenId") & "CALLED") += colReturnVals("KeyFields")
                    Session(colReturnVals("ScreenId") & "PrntTlBarAXN") = colReturnVals("Mode")
                    If colReturnVals("SplitLength") > 1 Then
                        Select Case UCase(colReturnVals("ScrType"))
                            Case "EV"
                                Session("evScrType") = "EV"
                                RegisterStartupScript("OpenNewWindow", colReturnVals("PageType"))
                            Case "N"
                                RegisterStartupScript("OpenNewWindow", colReturnVals("PageType"))
                            Case Else
                                Response.Redirect(colReturnVals("PageType"), False)
                        End Select
                    Else
                        Response.Redirect(colReturnVals("PageType"), False)
                    End If
                    HdnPageQryStrVal.Value = TmpStr
                End If
            Else
                'If get it value not found in the code table show the error message
                SetFocus("txtGetIt")
                Exit Function
            End If
        Catch
            Throw
        End Try
    End Function

    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Dim IntCnt As Integer
        Dim StrTempVal As Object
        Try
            For IntCnt = 0 To UBound(ColnEntVar)
                If ColnEntVar(IntCnt).Item("NAME") = ItemName Then
                    StrTempVal = ColnEntVar(IntCnt).Item("INNERTEXT")
                    ColnEntVar(IntCnt).Remove("INNERTEXT")
                    If Append = True Then
                        ColnEntVar(IntCnt).Add(StrTempVal + ItemValue, "INNERTEXT")
                    Else
                        ColnEntVar(IntCnt).Add(ItemValue, "INNERTEXT")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Function

    Public Function FnRtnColValue(ByVal ItemName As String) As String
        Dim IntCnt As Integer
        Try
            FnRtnColValue = ""
            If Not IsNothing(ColnEntVar) Then
                For IntCnt = 0 To UBound(ColnEntVar)
                    If ColnEntVar(IntCnt).Item("NAME") = ItemName Then
                        FnRtnColValue = ColnEntVar(IntCnt).Item("INNERTEXT")
                        Exit Function
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Try
            Dim XDoc As New XmlDocument
            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(StrXML)
            Dim XNode As XmlNode
            XNode = XDoc.SelectSingleNode("ERRMSG")
            If XNode.SelectNodes("*[translate(name(), 'abcdefghijklmnopqrstuvwxyz', 'ABCDEFGHIJKLMNOPQRSTUVWXYZ') = '" & UCase(MsgType) & "']").Count > 0 Then
                FnIsMsgTypeExist = True
            End If
        Catch
            Throw
        End Try

    End Function

    Private Function FnMsgBoxSettings(ByVal XDoc As XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Try
            Dim XEle As XmlElement
            XEle = XDoc.SelectSingleNode("ERRMSG").Item("MSGBOXSET")
            StrBtnType = XEle.Item("BTNTYPE").InnerText
            StrDefFocus = XEle.Item("DEFFOCUS").InnerText
            StrDefEvent = XEle.Item("DEFEVENT").InnerText
            XEle = Nothing
        Catch
            Throw
        End Try
    End Function

    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        Try
            Dim StrScript As String
            Dim StrButtons As String
            Dim StrDefautButn As String
            Dim StrDefautEvent As String
            Dim StrCustomMsg As String
            Dim StrScrType As String
            Dim XDoc As New XmlDocument
            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(StrRtnErrMsg)
            Dim XNode As XmlNode
            XNode = XDoc.SelectSingleNode("ERRMSG")
            If XNode.SelectNodes("MSGBOXSET").Count > 0 Then
                FnMsgBoxSettings(XDoc, StrButtons, StrDefautButn, StrDefautEvent)
            Else
                Select Case (Action)
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "PB", "Z", "AP", "P"
                        StrButtons = "ok"
                        StrDefautButn = "ok"
                        StrDefautEvent = "ok"
                    Case "C", "A", "E"
                        If FnIsMsgTypeExist(StrRtnErrMsg, UCase("BRExceptions")) Then
                            StrRtnErrMsg = FnSetTagValue(StrRtnErrMsg, "MSGVALUE", objTdll.FNReadResource("P038", strlang, "MSG"))
                            StrButtons = "yesno"
                            StrDefautButn = "yes"
                            StrDefautEvent = "no"
                        Else
                            StrButtons = "ok"
                            StrDefautButn = "ok"
                            StrDefautEvent = "ok"
                        End If
                    Case "CN"
                        If blnHasChildPage = True Then
                            StrCustomMsg = objTdll.FNReadResource("P039", strlang, "MSG")
                            StrButtons = "yesno"
                            StrDefautButn = "yes"
                            StrDefautEvent = "yes"
                        Else
                            StrButtons = "ok"
                            StrDefautButn = "ok"
                            StrDefautEvent = "ok"
                        End If
                End Select
            End If
            If Action = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "" Then
                FnRetriveFromDs()
                Exit Function
            Else
                StrScript = "<SCRIPT language='javascript'>FnDispMsg('" & HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) & "','','','" & StrButtons & "', 'Alert',true,'" & StrDefautButn & "','" & StrDefautEvent + "','" & HttpUtility.JavaScriptStringEncode(StrCustomMsg) + "');"
                If AfterTbAction And FnIsMsgTypeExist(StrRtnErrMsg, UCase("Process")) Then
                    If Not Me.ViewState("ScrType") = Nothing Then
                        StrScrType = Me.ViewState("ScrType")
                    Else
                        If blnHasChildPage = True Then
                            StrScrType = "Y"
                        Else
                            StrScrType = "N"
                        End If
                    End If
                    HdnScrType.Value = Trim(StrScrType)
                    StrScript += "FnAfterTBaction('" + Trim(StrScrType) + "');"
                Else
                    If FnIsMsgTypeExist(StrRtnErrMsg, UCase("Validations")) Then
                        ToolTxt.Value = Me.ViewState("PreTBAction")
                        If Not Me.ViewState("ScrType") = Nothing Then
                            StrScrType = Me.ViewState("ScrType")
                        Else
                            If blnHasChildPage = True Then
                                StrScrType = "Y"
                            Else
                                StrScrType = "N"
                            End If
                        End If
                        HdnScrType.Value = Trim(StrScrType)
                        StrScript += "objTB.Build('" + Trim(StrScrType) + "');objTB.fnChangeTBBtn('" + Trim(StrScrType) + "');"
                    End If
                End If
                StrScript += "</SCRIPT>"
                RegisterStartupScript("ErrorMsg", StrScript)
            End If
            Me.ViewState("StrRtnErrMsg") = StrRtnErrMsg
        Catch
            Throw
        End Try
    End Function

    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Try
            Dim XDoc As New XmlDocument
            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(XMLStr)
            Dim XEle As XmlElement
            XEle = XDoc.GetElementsByTagName(TagName).Item(0)
            XEle.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") & value
            FnSetTagValue = XDoc.InnerXml
        Catch
            Throw
        End Try
    End Function

    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Try
            Dim XDoc As New XmlDocument
            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(Str)
            Dim XNodes As XmlNodeList
            XNodes = XDoc.GetElementsByTagName(TagName)
            If XNodes.Count > 0 Then
                FnGetTagValue = XNodes.Item(0).InnerXml
            Else
                FnGetTagValue = ""
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        Dim StrSplitVal(4) As String
        Try
            StrSplitVal = Split(Value, "|")
            If StrSplitVal.Length >= ForMenuOrScreenOrPathOrRights Then
                FnRetPageHdnVal = StrSplitVal(ForMenuOrScreenOrPathOrRights - 1)
            Else
                FnRetPageHdnVal = ""
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnGetUnAuthorizedId(ByVal MenuId As String, ByVal KeyFields As String)
        Dim StrUnAuthId(2) As String
        Try
            Dim StrUnq As String
            StrUnq = Session("UNQID")
            StrUnAuthId = objUIFunctions.FnGetUnAuthorizedId(StrUnq, MenuId, KeyFields)
            Return StrUnAuthId
        Catch
            Throw
        End Try
    End Function

End Class
