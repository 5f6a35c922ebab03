Imports System.Web.UI.HtmlControls
Imports System.Xml
Imports System.Web
Imports System.collections.generic
Imports WELNONOFRW.FRW
Imports OMCustInfo
Imports BSCustInfo
Imports DALCustInfo
Imports System.Web.Services
Imports TTDataAccess
Imports System.Web.Script.Serialization
Imports System.Web.UI
Partial Public Class UL_DepreciationTransfer_Add
    Inherits System.Web.UI.Page

#Region " Variables "
#End Region

#Region " Controls "
#End Region

#Region "Toolbar actions"
    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try

            Dim StrMenuId As String
            Dim StrAcrRght As String
            Dim StrScrId As String
            Dim StrMPath As String

            StrMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            StrMPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            StrAcrRght = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            If ToolTxt.Value.Trim = "G" Then 'Get Draft
                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScrId & "CALLED", "G")
                    FnChangeColValues("evOprtnTag", "G")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcrRght & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcrRght & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMPath & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "G")
                    ProcGetDraftAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim = "H" Then  'History
                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScrId & "CALLED", "H")
                    FnChangeColValues("evOprtnTag", "H")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcrRght & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcrRght & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMPath & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "H")
                    ProcGetHistoryAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim = "U" Then  'Get Unauthorised
                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScrId & "CALLED", "U")
                    FnChangeColValues("evOprtnTag", "U")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcrRght & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcrRght & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMPath & "&SCRTYP=" & StrScrType, False)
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
#End Region

#Region "GetIt Functions"
    Private Function FnGetIt()
        Try
            Dim strtemp As String = Request.Form("txtGetIt").ToUpper
            Dim StrOldMnuId As String

            Dim objRtn As Collection = New Collection
            objRtn = objUIFunctions.FnGetItCommon(strtemp, FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), Session("evUsrId"), Session("evJobRole"))
            If IsNothing(objRtn) Then
                SetFocus("txtGetIt")
                Exit Function
            Else
                Session.Item("BtnTriggered") = "btnGetIt"
                If objRtn.Item("HasValues") = -1 Then
                    StrOldMnuId = HdnPageQryStrVal.Value
                    HdnPageQryStrVal.Value = objRtn.Item("MnuId") + "|"
                    HdnPageQryStrVal.Value += objRtn.Item("ScreenId") + "|"
                    HdnPageQryStrVal.Value += objRtn.Item("MenuPath") + "|"
                    HdnPageQryStrVal.Value += objRtn.Item("AccessRights")
                    Session.Item(objRtn.Item("ScreenId") & "CALLED") = objRtn.Item("ScrAcronym") + StrSeperator
                    Session.Item(objRtn.Item("ScreenId") & "CALLED") += objRtn.Item("ScrType") + StrSeperator
                    Session.Item(objRtn.Item("ScreenId") & "CALLED") += objRtn.Item("Mode") + StrSeperator
                    Session.Item(objRtn.Item("ScreenId") & "CALLED") += objRtn.Item("KeyFields")

                    Session(objRtn.Item("ScreenId") & "PrntTlBarAXN") = objRtn.Item("Mode")
                    If objRtn.Item("SplitLength") > 1 Then
                        Select Case UCase(objRtn.Item("ScrType"))
                            Case "EV"
                                Session("evScrType") = "EV"
                                RegisterStartupScript("OpenNewWindow", objRtn.Item("PageType"))
                            Case "N"
                                RegisterStartupScript("OpenNewWindow", objRtn.Item("PageType"))
                            Case Else
                                Response.Redirect(objRtn.Item("PageType"), False)
                        End Select
                    Else
                        Response.Redirect(objRtn.Item("PageType"), False)
                    End If
                    HdnPageQryStrVal.Value = StrOldMnuId
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region " Add Screen Functions "
    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Try
            Dim intCnt As Integer
            Dim TmpValue
            For intCnt = 0 To UBound(ColnEntVar)
                If ColnEntVar(intCnt)("NAME") = ItemName Then
                    TmpValue = ColnEntVar(intCnt)("INNERTEXT")
                    ColnEntVar(intCnt).Remove("INNERTEXT")
                    If Append = True Then
                        ColnEntVar(intCnt).Add((TmpValue + ItemValue), "INNERTEXT")
                    Else
                        ColnEntVar(intCnt).Add(ItemValue, "INNERTEXT")
                    End If
                End If
            Next
        Catch ex As Exception
            Throw
        End Try
    End Function
    Public Function FnRtnColValue(ByVal ItemName As String) As String
        Try
            Dim intCnt As Integer
            FnRtnColValue = ""
            If Not IsNothing(ColnEntVar) Then
                For intCnt = 0 To UBound(ColnEntVar)
                    If ColnEntVar(intCnt)("NAME") = ItemName Then
                        FnRtnColValue = ColnEntVar(intCnt)("INNERTEXT")
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

#End Region

#Region " Error Message display "
    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Try
            Dim XDoc As XmlDocument = New XmlDocument
            Dim BaseNode As XmlNode
            Dim NoOfNodes As Integer
            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(StrXML)
            BaseNode = XDoc.SelectSingleNode("ERRMSG")
            NoOfNodes = BaseNode.SelectNodes("*[translate(name(), 'abcdefghijklmnopqrstuvwxyz', 'ABCDEFGHIJKLMNOPQRSTUVWXYZ') = '" & UCase(MsgType) & "']").Count
            If NoOfNodes > 0 Then FnIsMsgTypeExist = True
        Catch ex As Exception
            Throw
        End Try
    End Function
    Private Function FnMsgBoxSettings(ByVal XDoc As System.Xml.XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Try
            Dim XEle As System.Xml.XmlElement
            XEle = XDoc.SelectSingleNode("ERRMSG")("MSGBOXSET")
            StrBtnType = XEle("BTNTYPE").InnerText
            StrDefFocus = XEle("DEFFOCUS").InnerText
            StrDefEvent = XEle("DEFEVENT").InnerText
            XEle = Nothing
        Catch ex As Exception
            Throw
        End Try
    End Function
    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        Try
            Dim StrScript As String
            Dim XNode As System.Xml.XmlNode
            Dim XDoc As XmlDocument = New XmlDocument
            Dim StrMsgBtnType As String
            Dim StrMsgDefFocus As String
            Dim StrMsgDefEvent As String
            Dim StrScrType As String
            Dim StrAlertMessage As String
            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(StrRtnErrMsg)
            XNode = XDoc.SelectSingleNode("ERRMSG")

            If XNode.SelectNodes("MSGBOXSET").Count > 0 Then
                FnMsgBoxSettings(XDoc, StrMsgBtnType, StrMsgDefFocus, StrMsgDefEvent)
            Else
                Select Case Action
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "PB", "Z", "AP", "P"
                        StrMsgBtnType = "ok"
                        StrMsgDefFocus = "ok"
                        StrMsgDefEvent = "ok"
                    Case "C", "A", "E"
                        If (FnIsMsgTypeExist(StrRtnErrMsg, UCase("BRExceptions"))) Then
                            StrRtnErrMsg = FnSetTagValue(StrRtnErrMsg, "MSGVALUE", objTdll.FNReadResource("P038", strlang, "MSG"))
                            StrMsgBtnType = "yesno"
                            StrMsgDefFocus = "yes"
                            StrMsgDefEvent = "no"
                        Else
                            StrMsgBtnType = "ok"
                            StrMsgDefFocus = "ok"
                            StrMsgDefEvent = "ok"
                        End If
                    Case "CN"
                        If blnHasChildPage = True Then
                            StrAlertMessage = objTdll.FNReadResource("P039", strlang, "MSG")
                            StrMsgBtnType = "yesno"
                            StrMsgDefFocus = "yes"
                            StrMsgDefEvent = "yes"
                        Else
                            StrMsgBtnType = "ok"
                            StrMsgDefFocus = "ok"
                            StrMsgDefEvent = "ok"
                        End If
                End Select
            End If
            If Action = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "" Then
                FnRetriveFromDs()
                Exit Function
            End If
            StrScript = "<SCRIPT language='javascript'>FnDispMsg('" & HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) & "','','','" & StrMsgBtnType & "', 'Alert',true,'" & StrMsgDefFocus & "','" & StrMsgDefEvent & "','" & HttpUtility.JavaScriptStringEncode(StrAlertMessage) & "');"
            If AfterTbAction And FnIsMsgTypeExist(StrRtnErrMsg, UCase("Process")) = True Then
                If ViewState("ScrType") <> Nothing Then
                    StrScrType = ViewState("ScrType")
                ElseIf blnHasChildPage = True Then
                    StrScrType = "Y"
                Else
                    StrScrType = "N"
                End If
                HdnScrType.Value = Trim(StrScrType)
                StrScript += "FnAfterTBaction('" + Trim(StrScrType) + "');"
            ElseIf FnIsMsgTypeExist(StrRtnErrMsg, UCase("Validations")) = True Then
                ToolTxt.Value = ViewState("PreTBAction")
                If ViewState("ScrType") <> Nothing Then
                    StrScrType = ViewState("ScrType")
                ElseIf blnHasChildPage = True Then
                    StrScrType = "Y"
                Else
                    StrScrType = "N"
                End If
                HdnScrType.Value = Trim(StrScrType)
                StrScript += "objTB.Build('" + Trim(StrScrType) + "');objTB.fnChangeTBBtn('" + Trim(StrScrType) + "');"
            End If
            StrScript += "</SCRIPT>"
            RegisterStartupScript("ErrorMsg", StrScript)
            ViewState.Item("StrRtnErrMsg") = StrRtnErrMsg 'So that the error message will be displayed in Case of Page Refresh 
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Appends a value to the message value and sets it into the given tag
    ''' </summary>
    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Try
            Dim XDoc As XmlDocument
            Dim XEle As XmlElement
            XDoc = New XmlDocument
            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(XMLStr)
            XEle = XDoc.GetElementsByTagName(TagName).Item(0)
            XEle.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") + value
            Return XDoc.InnerXml
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Get the tag value from XML String
    ''' </summary>
    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Try
            Dim Xdoc As XmlDocument = New XmlDocument
            Dim XNodLst As XmlNodeList
            Dim StrRetVal As String

            Xdoc.XmlResolver = Nothing
            Xdoc.LoadXml(Str)
            XNodLst = Xdoc.GetElementsByTagName(TagName)

            If XNodLst.Count > 0 Then
                StrRetVal = XNodLst.Item(0).InnerXml
            Else
                StrRetVal = ""
            End If
            Return StrRetVal
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region " ToolBar Actions "
    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        Try
            Dim strTemp(4) As String

            strTemp = Split(Value, "|")
            If strTemp.Length >= ForMenuOrScreenOrPathOrRights Then
                Return strTemp(ForMenuOrScreenOrPathOrRights - 1)
            Else
                Return ""
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function


#End Region
#Region " Unauthorized Fumctions "
    Private Function FnGetUnAuthorizedId(ByVal MenuId As String, ByVal KeyFields As String)
        Try
            Dim StrUnAuthId(2) As String
            Dim StrUnqId As String
            StrUnqId = Session("UNQID")
            StrUnAuthId = objUIFunctions.FnGetUnAuthorizedId(StrUnqId, MenuId, KeyFields)
            Return StrUnAuthId
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region


End Class
