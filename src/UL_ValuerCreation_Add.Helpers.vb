Imports System.Xml
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports WELNONOFRW.FRW.TTAuditTrail
Imports System.Web.UI.Page
Imports System.Web.HttpApplication
Imports Global_asax
Imports System.Web
Imports System.Web.extensions
Imports WELNONOFRW.FRW.TTDeveloper
Imports WELNONOFRW.FRW
Imports System.Data
Imports CustInfo
Partial Public Class UL_ValuerCreation_Add
    Inherits System.Web.UI.Page
#Region "Declaration"
#End Region
    'To action according to to the toolbar button selected
    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            Dim StrMnuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            Dim StrScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            Dim StrMPT As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            Dim StrAcr As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            If ToolTxt.Value.Trim = "G" Then 'GetDraft
                If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, DateFormat), "GetDraft")
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScrId & "CALLED", "G")
                    FnChangeColValues("evOprtnTag", "G")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "", False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "G")
                    ProcGetDraftAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim = "H" Then 'History
                If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, DateFormat), "History")
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScrId & "CALLED", "H")
                    FnChangeColValues("evOprtnTag", "H")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "", False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "H")
                    ProcGetHistoryAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim = "U" Then 'Unauthorised
                If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, DateFormat), "GetUnauthorised")
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScrId & "CALLED", "U")
                    FnChangeColValues("evOprtnTag", "U")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "", False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "U")
                    ProcGetUnauthorised()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If
            End If
        Catch oExcp As Exception
            Throw
        End Try
    End Function
    Private Function FnGetIt()
        Try
            Dim StrGetIt As String = Request.Form("txtGetIt").ToUpper
            Dim strScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            Dim GetColn As Collection = New Collection
            Dim strHdnValue As String
            GetColn = objUIFunctions.FnGetItCommon(StrGetIt, strScrId, Session("evUsrId"), Session("evJobRole"))
            If IsNothing(GetColn) Then
                SetFocus("txtGetIt")
            Else
                Session.Item("BtnTriggered") = "btnGetIt"
                If GetColn.Item("HasValues") = -1 Then
                    strHdnValue = HdnPageQryStrVal.Value
                    HdnPageQryStrVal.Value = GetColn.Item("MnuId") + "|"
                    HdnPageQryStrVal.Value += GetColn.Item("ScreenId") + "|"
                    HdnPageQryStrVal.Value += GetColn.Item("MenuPath") + "|"
                    HdnPageQryStrVal.Value += GetColn.Item("AccessRights")

                    Session.Item(GetColn.Item("ScreenId") & "CALLED") = GetColn.Item("ScrAcronym") + StrSeperator
                    Session.Item(GetColn.Item("ScreenId") & "CALLED") += GetColn.Item("ScrType") + StrSeperator
                    Session.Item(GetColn.Item("ScreenId") & "CALLED") += GetColn.Item("Mode") + StrSeperator
                    Session.Item(GetColn.Item("ScreenId") & "CALLED") += GetColn.Item("KeyFields")
                    Session.Item(GetColn.Item("ScreenId") & "PrntTlBarAXN") = GetColn.Item("Mode")
                    If GetColn.Item("SplitLength") > 1 Then
                        If UCase(GetColn.Item("ScrType")) = "EV" Then
                            Session("evScrType") = "EV"
                            RegisterStartupScript("OpenNewWindow", GetColn.Item("PageType"))
                        ElseIf UCase(GetColn.Item("ScrType")) = "N" Then 'If New screen then open in new window
                            RegisterStartupScript("OpenNewWindow", GetColn.Item("PageType"))
                        Else
                            Response.Redirect(GetColn.Item("PageType"), False)
                        End If
                    Else
                        Response.Redirect(GetColn.Item("PageType"), False)
                    End If
                    HdnPageQryStrVal.Value = strHdnValue
                End If
            End If
        Catch oExcp As Exception
            Throw
        End Try
    End Function
    'To Change the columns value of collection entity variables
    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Try
            Dim i As Integer
            Dim OldValue As Object
            For i = 0 To UBound(ColnEntVar)
                If ColnEntVar(i).Item("NAME") = ItemName Then
                    OldValue = ColnEntVar(i).Item("INNERTEXT")
                    ColnEntVar(i).Remove("INNERTEXT")
                    If Append Then
                        ColnEntVar(i).Add(OldValue + ItemValue, "INNERTEXT")
                    Else
                        ColnEntVar(i).Add(ItemValue, "INNERTEXT")
                    End If
                End If
            Next i
        Catch oExcp As Exception
            Throw
        End Try
    End Function
    'To Return the coulmn value
    Public Function FnRtnColValue(ByVal ItemName As String) As String
        Dim ColValue As String = ""
        Try
            Dim i As Integer
            If Not IsNothing(ColnEntVar) Then
                For i = 0 To UBound(ColnEntVar)
                    If ColnEntVar(i).Item("NAME") = ItemName Then
                        ColValue = ColnEntVar(i).Item("INNERTEXT")
                        Exit For
                    End If
                Next i
            End If
        Catch oExcp As Exception
            Throw
        End Try
        Return ColValue
    End Function
    'To Check Whether Particular Message Type is Exist in the Xml String passed 
    'Sample string : StrXml = "<ERRMSG><ERROR>Error</ERROR><PROCESS>Process Message</PROCESS></ERRMSG>"
    'MsgType = "ERROR" OR "PROCESS"
    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Dim Xdoc As XmlDocument
        Dim XNode As XmlNode
        Dim NodeCount As Integer
        Try
            Xdoc = New XmlDocument
            Xdoc.LoadXml(StrXML)
            XNode = Xdoc.SelectSingleNode("ERRMSG")
            NodeCount = XNode.SelectNodes("*[translate(name(), 'abcdefghijklmnopqrstuvwxyz', 'ABCDEFGHIJKLMNOPQRSTUVWXYZ') = '" & UCase(MsgType) & "']").Count
            If NodeCount > 0 Then Return True
        Catch oExcp As Exception
            Throw
        End Try
    End Function
    'Retrieves msg box settings
    Private Function FnMsgBoxSettings(ByVal XDoc As XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Try
            Dim XElement As XmlElement
            XElement = XDoc.SelectSingleNode("ERRMSG").Item("MSGBOXSET")
            StrBtnType = XElement.Item("BTNTYPE").InnerText 'Messag box type
            StrDefFocus = XElement.Item("DEFFOCUS").InnerText 'Default focus 
            StrDefEvent = XElement.Item("DEFEVENT").InnerText 'execute this button click event
            XElement = Nothing
        Catch oExcp As Exception
            Throw
        End Try
    End Function
    'TO show the Message Box
    'If AfterTbAction = True then used to dispaly message box after performing tollbar action
    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        Try
            Dim StrDefEvent As String, StrDefFocus As String, StrChildMsg As String
            Dim StrBtnType As String
            Dim StrScrType As String
            '0.Retreive button type,enents of msg box from xml string
            Dim XDoc As XmlDocument
            XDoc = New XmlDocument
            XDoc.LoadXml(StrRtnErrMsg)
            Dim XElement As XmlNode
            XElement = XDoc.SelectSingleNode("ERRMSG")
            If XElement.SelectNodes("MSGBOXSET").Count > 0 Then
                'MsgBox set in xml then follow it
                FnMsgBoxSettings(XDoc, StrBtnType, StrDefFocus, StrDefEvent)
            Else
                'else msg box setting is default
                Select Case Action
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "PB", "Z", "AP", "P"
                        StrBtnType = "ok" : StrDefFocus = "ok" : StrDefEvent = "ok"
                    Case "C", "A", "E"
                        If FnIsMsgTypeExist(StrRtnErrMsg, UCase("BRExceptions")) Then
                            StrRtnErrMsg = FnSetTagValue(StrRtnErrMsg, "MSGVALUE", objTdll.FNReadResource("P038", strlang, "MSG"))
                            StrBtnType = "yesno" : StrDefFocus = "yes" : StrDefEvent = "no"
                        Else
                            'Msg does not have any Business rule ,then by default setting follow the standard general approach
                            StrBtnType = "ok" : StrDefFocus = "ok" : StrDefEvent = "ok"
                        End If
                    Case "CN"
                        If blnHasChildPage Then
                            StrChildMsg = objTdll.FNReadResource("P039", strlang, "MSG")
                            StrBtnType = "yesno" : StrDefFocus = "yes" : StrDefEvent = "yes"
                        Else
                            StrBtnType = "ok" : StrDefFocus = "ok" : StrDefEvent = "ok"
                        End If
                End Select
            End If
            If Action = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "" Then
                FnRetriveFromDs()
                Exit Function
            Else
                'To show message in message area with msg type,button type,default focus & event
                Dim StrScriptValue As String = "<SCRIPT language='javascript'>FnDispMsg('" + HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) + "','','','" + StrBtnType + "', 'Alert',true,'" + StrDefFocus + "','" + StrDefEvent + "','" + HttpUtility.JavaScriptStringEncode(StrChildMsg) + "');"
                If AfterTbAction And FnIsMsgTypeExist(StrRtnErrMsg, UCase("Process")) Then 'Call function after sucessful tollbar action       FnAfterTBaction
                    If ViewState("ScrType") <> Nothing Then
                        StrScrType = ViewState("ScrType") 'handles ScreenType Manipulation after Postback
                    ElseIf blnHasChildPage Then
                        StrScrType = "Y"
                    Else
                        StrScrType = "N"
                    End If
                    HdnScrType.Value = Trim(StrScrType)
                    StrScriptValue = StrScriptValue + "FnAfterTBaction('" + Trim(StrScrType) + "');" 'Call function after sucessful tollbar action based on Sceen type
                ElseIf FnIsMsgTypeExist(StrRtnErrMsg, UCase("Validations")) Then 'when there is any validation msg,toolbar action not to perform 
                    'but have to undo changes accorss toolbar & Screen Type hidden variables
                    ToolTxt.Value = ViewState("PreTBAction") 'To revert the toolbar type action
                    If ViewState("ScrType") <> Nothing Then
                        StrScrType = ViewState("ScrType") 'handles ScreenType Manipulation after Postback
                    ElseIf blnHasChildPage Then
                        StrScrType = "Y"
                    Else
                        StrScrType = "N"
                    End If
                    HdnScrType.Value = Trim(StrScrType) 'To Revert the Screen type
                    StrScriptValue = StrScriptValue + "objTB.Build('" + Trim(StrScrType) + "');" 'To revert the toolbar type image object
                    StrScriptValue = StrScriptValue + "objTB.fnChangeTBBtn('" + Trim(StrScrType) + "');"
                End If
                StrScriptValue = StrScriptValue + "</SCRIPT>"
                RegisterStartupScript("ErrorMsg", StrScriptValue)
                ViewState("StrRtnErrMsg") = StrRtnErrMsg
            End If
        Catch oExcp As Exception
            Throw
        End Try
    End Function
    'To set maually a tag value in the message xml string
    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Try
            Dim Xdoc As XmlDocument
            Dim Xelement As XmlElement
            Xdoc = New XmlDocument
            Xdoc.LoadXml(XMLStr)
            Xelement = Xdoc.GetElementsByTagName(TagName).Item(0)
            Xelement.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") + value
            Return Xdoc.InnerXml
        Catch oExcp As Exception
            Throw
        End Try
    End Function
    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Try
            Dim Xdoc As XmlDocument
            Dim XNodCol As XmlNodeList
            Xdoc = New XmlDocument
            Xdoc.LoadXml(Str)
            XNodCol = Xdoc.GetElementsByTagName(TagName)
            If XNodCol.Count > 0 Then
                Return XNodCol(0).InnerXml
            Else
                Return ""
            End If
        Catch oExcp As Exception
            Throw
        End Try
    End Function
    'To Retrieve menu id,screen id,screen name,Access rights from the page Query string
    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        Try
            '    Inputs : Value - Page Query String Value(MnuId|ScrId|MnuPath|AccRight)
            '           : ForMenuOrScreenOrPathOrRights - Position of the value to return
            '   Returns : Return Menu Id or Screen Id or Screen Name or AccessRights
            'eg : FnRetPageHdnVal(HdnPageQryStrVal.Value,3)
            Dim StrValues(4) As String
            StrValues = Split(Value, "|", -1)
            If StrValues.Length >= ForMenuOrScreenOrPathOrRights Then
                Return StrValues(ForMenuOrScreenOrPathOrRights - 1)
                '1=MenuID,2=ScreenId,3=MenuPath,4=AcessRights
            Else
                Return ""
            End If
        Catch oExcp As Exception
            Throw
        End Try
    End Function
    Private Function FnGetUnAuthorizedId(ByVal MenuId As String, ByVal KeyFields As String)
        Try
            Dim StrUnAuthId(2) As String
            Dim StrUnqueId As String = Session("UNQID")
            StrUnAuthId = objUIFunctions.FnGetUnAuthorizedId(StrUnqueId, MenuId, KeyFields)
            Return StrUnAuthId
        Catch oExcp As Exception
            Throw
        End Try
    End Function
End Class
