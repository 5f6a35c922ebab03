Option Explicit On

Imports System.Xml
Imports TTDateWeb
Imports WELNONOFRW.FRW.TTAuditTrail

Partial Public Class UL_15GH_mst_Add
    Inherits System.Web.UI.Page

    Dim strlang As String
    Dim StrRtnErrMsg As String
    Dim ColnEntVar() As Collection
    Dim StrScrType As String
    Dim IsChildPage As Boolean


#Region "-- Begin" ' Global Variables declaration 

#End Region ' Global Variables declaration 

#Region "FnGHUToolBarAction - Get It / History / Get Unauthorised"
    ''' <summary>
    ''' Purpose : Used to Distinctly call GH U action
    ''' </summary>
    ''' <remarks>Function used to do Get It, History and Get Unauthorised distinctly</remarks>
    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            Dim StrMenuId As String
            StrMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            Dim StrScrId As String
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            Dim StrMenuPath As String
            StrMenuPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            Dim StrAccessRights As String
            StrAccessRights = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            If ToolTxt.Value.Trim() = "G" Then
                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(CStr(Session("UNQID")), "Screen", CStr(Session("evUsrId")),
                                FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScrId & "CALLED", "G")
                    FnChangeColValues("evOprtnTag", "G")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRights & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRights & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType, False)
                    End If
                    Exit Function
                Else
                    FnChangeColValues("evOprtnTag", "G")
                    ProcGetDraftAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    Exit Function
                End If
            ElseIf ToolTxt.Value.Trim() = "H" Then
                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(CStr(Session("UNQID")), "Screen", CStr(Session("evUsrId")),
                                FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScrId & "CALLED", "H")
                    FnChangeColValues("evOprtnTag", "H")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRights & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRights & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType, False)
                    End If

                    Exit Function
                Else
                    FnChangeColValues("evOprtnTag", "H")
                    ProcGetHistoryAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    Exit Function
                End If
            ElseIf ToolTxt.Value.Trim() = "U" Then
                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(CStr(Session("UNQID")), "Screen", CStr(Session("evUsrId")),
                                FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScrId & "CALLED", "U")

                    FnChangeColValues("evOprtnTag", "U")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRights & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRights & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType, False)
                    End If
                    Exit Function
                Else
                    FnChangeColValues("evOprtnTag", "U")
                    ProcGetUnauthorised()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    Exit Function
                End If
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "FnGetIt - Get It "
    ''' <summary>
    ''' Purpose : GetIt Action
    ''' </summary>
    ''' <remarks>Function used to perform GetIt Action</remarks>
    Private Function FnGetIt()
        Try
            Dim StrGetItText As String
            Dim GetUI As Collection
            Dim StrOldPageQryStrVal As String
            StrGetItText = Request.Form("txtGetIt").ToUpper()
            GetUI = New Collection
            GetUI = objUIFunctions.FnGetItCommon(StrGetItText, FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), CStr(Session("evUsrId")), CStr(Session("evJobRole")))
            If IsNothing(GetUI) Then
                Me.SetFocus("txtGetIt")
                Exit Function
            End If
            Session("BtnTriggered") = "btnGetIt"
            If GetUI.Item("HasValues") = -1 Then
                StrOldPageQryStrVal = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = GetUI.Item("MnuId") + "|"
                HdnPageQryStrVal.Value += GetUI.Item("ScreenId") + "|"
                HdnPageQryStrVal.Value += GetUI.Item("MenuPath") + "|"
                HdnPageQryStrVal.Value += GetUI.Item("AccessRights")
                Session(GetUI.Item("ScreenId") & "CALLED") = GetUI.Item("ScrAcronym") + StrSeperator
                Session(GetUI.Item("ScreenId") & "CALLED") += GetUI.Item("ScrType") + StrSeperator
                Session(GetUI.Item("ScreenId") & "CALLED") += GetUI.Item("Mode") + StrSeperator
                Session(GetUI.Item("ScreenId") & "CALLED") += GetUI.Item("KeyFields")
                Session(GetUI.Item("ScreenId") & "PrntTlBarAXN") = GetUI.Item("Mode")
                If GetUI.Item("SplitLength") > 1 Then
                    Select Case UCase(GetUI.Item("ScrType"))
                        Case "EV"
                            Session("evScrType") = "EV"
                            RegisterStartupScript("OpenNewWindow", GetUI.Item("PageType"))
                        Case "N"
                            RegisterStartupScript("OpenNewWindow", GetUI.Item("PageType"))
                        Case Else
                            Response.Redirect(GetUI.Item("PageType"), False)
                    End Select
                Else
                    Response.Redirect(GetUI.Item("PageType"), False)
                End If
                HdnPageQryStrVal.Value = StrOldPageQryStrVal
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "FnChangeColValues - Change value of an entity collection item"
    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Try
            Dim IntCnt As Integer
            Dim ObjOldValue As Object
            For IntCnt = 0 To UBound(ColnEntVar, 1)
                If ColnEntVar(IntCnt).Item("NAME") = ItemName Then
                    ObjOldValue = ColnEntVar(IntCnt).Item("INNERTEXT")
                    ColnEntVar(IntCnt).Remove("INNERTEXT")
                    If Append Then
                        ColnEntVar(IntCnt).Add(ObjOldValue + ItemValue, "INNERTEXT")
                    Else
                        ColnEntVar(IntCnt).Add(ItemValue, "INNERTEXT")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "FnRtnColValue - Return value of an entity collection item"
    Public Function FnRtnColValue(ByVal ItemName As String) As String
        Try
            FnRtnColValue = ""
            Dim IntCnt As Integer
            If Not IsNothing(ColnEntVar) Then
                For IntCnt = 0 To UBound(ColnEntVar, 1)
                    If ColnEntVar(IntCnt).Item("NAME") = ItemName Then
                        FnRtnColValue = ColnEntVar(IntCnt).Item("INNERTEXT")
                        Exit For
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "FnIsMsgTypeExist - Check whether the message type exists"
    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Dim nodeCnt As Integer
        Dim XmlElm As XmlNode
        Try
            Dim DocMsg As New XmlDocument
            DocMsg.XmlResolver = Nothing
            DocMsg.LoadXml(StrXML)
            XmlElm = DocMsg.SelectSingleNode("ERRMSG")
            nodeCnt = XmlElm.SelectNodes("*[translate(name(), 'abcdefghijklmnopqrstuvwxyz', 'ABCDEFGHIJKLMNOPQRSTUVWXYZ') = '" & UCase(MsgType) & "']").Count
            If nodeCnt > 0 Then FnIsMsgTypeExist = True
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "FnMsgBoxSettings - Read Msg Box settings"
    Private Function FnMsgBoxSettings(ByVal XDoc As XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Try
            With XDoc.SelectSingleNode("ERRMSG")("MSGBOXSET")
                StrBtnType = .Item("BTNTYPE").InnerText
                StrDefFocus = .Item("DEFFOCUS").InnerText
                StrDefEvent = .Item("DEFEVENT").InnerText
            End With
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "-- FnShowMsgPage - Msg Box details and Msg Type --"
    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        Try
            Dim strmsgbox, StrLocScrType As String
            Dim DocMsgSet As New XmlDocument
            DocMsgSet.XmlResolver = Nothing
            DocMsgSet.LoadXml(StrRtnErrMsg)
            Dim XmlElm As XmlNode
            Dim StrBtnType As String
            Dim StrDefFocus As String
            Dim StrDefEvent As String
            XmlElm = DocMsgSet.SelectSingleNode("ERRMSG")
            Dim nodeCnt As Integer
            nodeCnt = XmlElm.SelectNodes("MSGBOXSET").Count
            If nodeCnt > 0 Then
                'Assign Msg  Type BTNTYPE, DEFEVENT, DEFFOCUS Values to variables
                FnMsgBoxSettings(DocMsgSet, StrBtnType, StrDefFocus, StrDefEvent)

            Else
                Select Case Action
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "PB", "Z", "AP", "P"
                        StrBtnType = "ok"
                        StrDefFocus = "ok"
                        StrDefEvent = "ok"
                    Case "C", "A", "E"

                        Dim blnIsMsgTypeExist As Boolean
                        blnIsMsgTypeExist = FnIsMsgTypeExist(StrRtnErrMsg, UCase("BRExceptions"))
                        If blnIsMsgTypeExist = True Then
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
                            strmsgbox = objTdll.FNReadResource("P039", strlang, "MSG")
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
                'Passing values to javascript function
                Dim StrMsg As String
                StrMsg = "<SCRIPT language='javascript'>" & "FnDispMsg('" & HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) & "','','','" & StrBtnType & "', 'Alert',true,'" & StrDefFocus & "','" & StrDefEvent & "','" & HttpUtility.JavaScriptStringEncode(strmsgbox) & "');"

                If AfterTbAction And FnIsMsgTypeExist(StrRtnErrMsg, UCase("Process")) Then
                    'Initialising Toolbar after successful save
                    If ViewState("ScrType") <> Nothing Then
                        StrLocScrType = ViewState("ScrType")
                    Else
                        If blnHasChildPage Then
                            StrLocScrType = "Y"
                        Else
                            StrLocScrType = "N"
                        End If
                    End If
                    HdnScrType.Value = Trim(StrLocScrType)
                    StrMsg += "FnAfterTBaction('" & Trim(StrLocScrType) & "');"
                ElseIf FnIsMsgTypeExist(StrRtnErrMsg, UCase("Validations")) Then
                    ToolTxt.Value = ViewState("PreTBAction")
                    If ViewState("ScrType") <> Nothing Then
                        StrLocScrType = ViewState("ScrType")
                    Else
                        If blnHasChildPage Then
                            StrLocScrType = "Y"
                        Else
                            StrLocScrType = "N"
                        End If
                    End If
                    HdnScrType.Value = Trim(StrLocScrType)
                    StrMsg += "objTB.Build('" & Trim(StrLocScrType) & "');" & "objTB.fnChangeTBBtn('" & Trim(StrLocScrType) & "');"

                End If

                StrMsg += "</SCRIPT>"
                RegisterStartupScript("ErrorMsg", StrMsg)
                ViewState("StrRtnErrMsg") = StrRtnErrMsg
            End If
        Catch
            Throw
        End Try
    End Function


#End Region

#Region "FnSetTagValue - Function to set value to Err message tag   "
    ''' <summary>
    ''' Purpose : Used to set the value in message.xml  
    ''' </summary>
    ''' <param name="XMLStr">Msg.xml content of string </param>
    ''' <param name="TagName">Tagname on which value to be added </param>
    ''' <param name="value">value to be added in xmltag</param>
    ''' <remarks>This function is used to set the values to Err message tags</remarks>
    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Try
            Dim Doc As New XmlDocument
            Doc.XmlResolver = Nothing
            Doc.LoadXml(XMLStr)
            Dim xmlele As XmlElement = CType(Doc.GetElementsByTagName(TagName).Item(0), XmlElement)
            xmlele.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") + value
            Return Doc.InnerXml
        Catch
            Throw
        End Try
    End Function
#End Region


#Region "FnGetTagValue - Used to Msg Value from the message.xml"
    ''' <summary>
    ''' Purpose : Used to Msg Value from the message.xml
    ''' </summary>
    ''' <param name="Str">Msg.xml content of string</param>
    ''' <param name="TagName">Xml Tag name </param>
    ''' <remarks> Function used to return value based on the tag given</remarks>
    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Try
            Dim Doc As New XmlDocument
            Doc.XmlResolver = Nothing
            Doc.LoadXml(Str)
            Dim Xmnodes As XmlNodeList
            Xmnodes = Doc.GetElementsByTagName(TagName)
            If Xmnodes.Count > 0 Then
                Return Xmnodes(0).InnerXml
            Else
                Return ""
            End If
        Catch
            Throw
        End Try
    End Function
#End Region


#Region "FnRetPageHdnVal - Used to Get Security Attributes from Querystring"
    '''<summary>
    ''' Purpose : Function used to return the values passed from menu screen through Query String 
    ''' </summary>
    ''' <param name="Value">Querystring content</param>
    ''' <param name="ForMenuOrScreenOrPathOrRights">Reurns either Menu or Screen or Path or Rights values based on the value passed </param>
    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        Try
            Dim StrSplit(4) As String
            StrSplit = Split(Value, "|")
            If StrSplit.Length < ForMenuOrScreenOrPathOrRights Then
                Return ""
            End If
            Return StrSplit(ForMenuOrScreenOrPathOrRights - 1)
        Catch
            Throw
        End Try
    End Function
#End Region


#Region "- Get UnAuthorized Id -"
    Private Function FnGetUnAuthorizedId(ByVal MenuId As String, ByVal KeyFields As String)
        Try
            Dim StrUnAuthId(2) As String
            Dim StrUnqId As String
            StrUnqId = Session("UNQID")
            StrUnAuthId = objUIFunctions.FnGetUnAuthorizedId(StrUnqId, MenuId, KeyFields)
            Return StrUnAuthId
        Catch
            Throw
        End Try
    End Function
#End Region

End Class
