Imports System
Imports System.Xml
Imports System.Web
Imports Microsoft.VisualBasic
Imports System.Web.UI


Partial Class UL_BranchDetl_Add
    Inherits System.Web.UI.Page

    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try

            Dim MenuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            Dim ScreenId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            Dim PathString As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            Dim AccRights As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            Select Case ToolTxt.Value.Trim()
                Case "G"        'GET DRAFT.

                    If blnFrmShowMsg = False Then   'Don't insert audit trail if called from FnShowMsgPage proc
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(ScreenId & "CALLED", "G")
                        FnChangeColValues("evOprtnTag", "G")
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & AccRights & "&MID=" & MenuId & "&SCR=" & ScreenId & "&MPT=" & PathString & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & AccRights & "&MID=" & MenuId & "&SCR=" & ScreenId & "&MPT=" & PathString & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", "G")
                        ProcGetDraftAction()
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                    End If
                Case "H"        'GET HISTORY.

                    If blnFrmShowMsg = False Then   'Don't insert audit trail if called from FnShowMsgPage proc
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(ScreenId & "CALLED", "H")
                        FnChangeColValues("evOprtnTag", "H")
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & AccRights & "&MID=" & MenuId & "&SCR=" & ScreenId & "&MPT=" & PathString & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & AccRights & "&MID=" & MenuId & "&SCR=" & ScreenId & "&MPT=" & PathString & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", "H")
                        ProcGetHistoryAction()
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                    End If
                Case "U"        'GET UNAUTHORIZED

                    If blnFrmShowMsg = False Then   'Don't insert audit trail if called from FnShowMsgPage proc
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(ScreenId & "CALLED", "U")
                        FnChangeColValues("evOprtnTag", "U")
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & AccRights & "&MID=" & MenuId & "&SCR=" & ScreenId & "&MPT=" & PathString & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & AccRights & "&MID=" & MenuId & "&SCR=" & ScreenId & "&MPT=" & PathString & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", "U")
                        ProcGetUnauthorised()
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                    End If
            End Select
        Catch
            Throw
        End Try
    End Function


    Private Function FnGetIt()
        Try
            Dim strGetIt As String
            strGetIt = Request.Form("txtGetIt").ToUpper
            Dim objColl As New Collection
            objColl = objUIFunctions.FnGetItCommon(strGetIt, FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), Session("evUsrId"), Session("evJobRole"))
            ' ---If user does not have access rights to this screen
            If IsNothing(objColl) = True Then
                SetFocus("txtGetIt")
                Exit Function
            End If
            Session("BtnTriggered") = "btnGetIt"
            If objColl("HasValues") = -1 Then   'If Second Screen exists
                Dim strRetPageHdnOrgVal As String
                strRetPageHdnOrgVal = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = objColl("MnuId") + "|"
                HdnPageQryStrVal.Value += objColl("ScreenId") + "|"
                HdnPageQryStrVal.Value += objColl("MenuPath") + "|"
                HdnPageQryStrVal.Value += objColl("AccessRights")
                Session.Item(objColl("ScreenId") & "CALLED") = objColl("ScrAcronym") + StrSeperator
                Session.Item(objColl("ScreenId") & "CALLED") += objColl("ScrType") + StrSeperator
                Session.Item(objColl("ScreenId") & "CALLED") += objColl("Mode") + StrSeperator
                Session.Item(objColl("ScreenId") & "CALLED") += objColl("KeyFields")
                Session.Item(objColl("ScreenId") & "PrntTlBarAXN") = objColl("Mode")
                If objColl("SplitLength") > 1 Then
                    If Microsoft.VisualBasic.UCase(objColl("ScrType")) = "EV" Then
                        Session("evScrType") = "EV"
                        RegisterStartupScript("OpenNewWindow", objColl("PageType"))
                    ElseIf Microsoft.VisualBasic.UCase(objColl("ScrType")) = "N" Then
                        RegisterStartupScript("OpenNewWindow", objColl("PageType"))
                    Else
                        Response.Redirect(objColl("PageType"), False)
                    End If
                Else
                    Response.Redirect(objColl("PageType"), False)
                End If
                HdnPageQryStrVal.Value = strRetPageHdnOrgVal
            End If
        Catch
            Throw
        End Try
    End Function


    Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Dim iCtr1 As Integer
        Dim OrignalVal As Object
        'Function to change the values of different tags stored in the collection with a user-defined value.
        Try
            For iCtr1 = 0 To UBound(ColnEntVar)
                If ColnEntVar(iCtr1).Item("NAME") = ItemName Then
                    OrignalVal = ColnEntVar(iCtr1).Item("INNERTEXT")
                    ColnEntVar(iCtr1).Remove("INNERTEXT")
                    If Append Then
                        ColnEntVar(iCtr1).Add((OrignalVal + ItemValue), "INNERTEXT")
                    Else
                        ColnEntVar(iCtr1).Add(ItemValue, "INNERTEXT")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Function
    Function FnRtnColValue(ByVal ItemName As String) As String
        'Function to return the required value stored in a collection
        Dim iCtr1 As Integer
        FnRtnColValue = ""
        Try
            If Not IsNothing(ColnEntVar) Then
                For iCtr1 = 0 To UBound(ColnEntVar)
                    If ColnEntVar(iCtr1).Item("NAME") = ItemName Then
                        FnRtnColValue = ColnEntVar(iCtr1).Item("INNERTEXT")
                        Exit Function
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function
    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Dim MsgTypeCount As Integer
        Dim CustMsgNode As XmlNode
        Try

            Dim XmlMsgDoc As XmlDocument = New XmlDocument()
            XmlMsgDoc.LoadXml(StrXML)
            CustMsgNode = XmlMsgDoc.SelectSingleNode("ERRMSG")
            'Get the Message Type
            MsgTypeCount = CustMsgNode.SelectNodes("*[translate(name(), 'abcdefghijklmnopqrstuvwxyz', 'ABCDEFGHIJKLMNOPQRSTUVWXYZ') = '" & UCase(MsgType) & "']").Count

            If MsgTypeCount > 0 Then
                Return True
            End If
        Catch
            Throw
        End Try

    End Function


    Private Function FnMsgBoxSettings(ByVal XDoc As XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)

        '-----------------------------------------------------------------------
        ' Function:         FnMsgBoxSettings
        ' Parameter(s):     ByVal XDoc As XmlDocument
        '                   ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String
        ' Purpose:          Retrieve the Message Box setting nodes and details and assign
        '-----------------------------------------------------------------------

        Try
            Dim BoxSet As XmlElement = XDoc.SelectSingleNode("ERRMSG").Item("MSGBOXSET")
            StrBtnType = BoxSet.Item("BTNTYPE").InnerText
            StrDefFocus = BoxSet.Item("DEFFOCUS").InnerText
            StrDefEvent = BoxSet.Item("DEFEVENT").InnerText
            BoxSet = Nothing
            Exit Function
        Catch
            Throw
        End Try
    End Function
    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        Dim StrErrMsg As String
        Dim StrPreAction As String
        Dim StrDefFocus As String
        Dim StrDefEvent As String
        Dim StrScrType As String
        Dim StrBtnType As String
        Try
            Dim XmlMsgDoc As XmlDocument = New XmlDocument()
            XmlMsgDoc.LoadXml(StrRtnErrMsg)
            Dim CustMsgNode As XmlNode
            'Get the Message Type
            CustMsgNode = XmlMsgDoc.SelectSingleNode("ERRMSG")
            If CustMsgNode.SelectNodes("MSGBOXSET").Count > 0 Then
                'BEGIN - MESSAGE BOX SETTINGS WILL BE DETERMINED BY THE MSGBOXSET NODES.
                FnMsgBoxSettings(XmlMsgDoc, StrBtnType, StrDefFocus, StrDefEvent)
            Else
                Select Case Action
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "PB", "Z", "AP", "P"  'If the call is from Getdraft or History or PrevButtonPressed then it will come here
                        StrBtnType = "ok"
                        StrDefFocus = "ok"
                        StrDefEvent = "ok"
                    Case "C", "A", "E"
                        'If Message Type Value is PBS of Message.XML and child screen is defined for that page then
                        Dim blnFromProcess As Boolean
                        blnFromProcess = FnIsMsgTypeExist(StrRtnErrMsg, Microsoft.VisualBasic.UCase("BRExceptions"))
                        If blnFromProcess = True Then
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
                            StrScrType = objTdll.FNReadResource("P039", strlang, "MSG")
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
            Else
                StrErrMsg = "<SCRIPT language='javascript'>FnDispMsg('" + HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) + "','','','" + StrBtnType + "', 'Alert',true,'" + StrDefFocus + "','" + StrDefEvent + "','" + HttpUtility.JavaScriptStringEncode(StrScrType) + "');"
                If AfterTbAction = True And FnIsMsgTypeExist(StrRtnErrMsg, Microsoft.VisualBasic.UCase("Process")) = True Then
                    If ViewState("ScrType") <> Nothing Then
                        StrPreAction = ViewState("ScrType")
                    Else
                        If blnHasChildPage = True Then
                            StrPreAction = "Y"
                        Else
                            StrPreAction = "N"
                        End If
                    End If
                    HdnScrType.Value = Microsoft.VisualBasic.Trim(StrPreAction)
                    StrErrMsg += "FnAfterTBaction('" + Microsoft.VisualBasic.Trim(StrPreAction) + "');"
                ElseIf FnIsMsgTypeExist(StrRtnErrMsg, Microsoft.VisualBasic.UCase("Validations")) = True Then
                    ToolTxt.Value = ViewState("PreTBAction")
                    If ViewState("ScrType") <> Nothing Then
                        StrPreAction = ViewState("ScrType")
                    Else
                        If blnHasChildPage = True Then
                            StrPreAction = "Y"
                        Else
                            StrPreAction = "N"
                        End If
                    End If
                    HdnScrType.Value = Microsoft.VisualBasic.Trim(StrPreAction)
                    StrErrMsg += "objTB.Build('" + Microsoft.VisualBasic.Trim(StrPreAction) + "');objTB.fnChangeTBBtn('" + Microsoft.VisualBasic.Trim(StrPreAction) + "');"
                End If
            End If
            StrErrMsg = StrErrMsg + "</SCRIPT>"

            RegisterStartupScript("ErrorMsg", StrErrMsg)

            ViewState("StrRtnErrMsg") = StrRtnErrMsg
        Catch
            Throw
        End Try
    End Function

    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        'Append the "value" to the specified "TagName" given in the "XMLStr"
        Try

            Dim XDoc As XmlDocument = New XmlDocument()
            XDoc.LoadXml(XMLStr)
            Dim Element As XmlElement
            Element = XDoc.GetElementsByTagName(TagName).Item(0)
            Element.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") + value
            Return XDoc.InnerXml
        Catch
            Throw
        End Try
    End Function
    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        'Return the Value of the specified Tag given in the Str
        Try
            Dim XDoc As XmlDocument = New XmlDocument()
            XDoc.LoadXml(Str)
            Dim XList As XmlNodeList
            XList = XDoc.GetElementsByTagName(TagName)
            If XList.Count > 0 Then
                Return XList(0).InnerXml
            Else
                Return ""
            End If
        Catch
            Throw
        End Try
    End Function
    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        Try
            Dim RetVal As String
            Dim HdnVal() As String
            ReDim HdnVal(4)
            HdnVal = Split(Value, "|")
            If HdnVal.Length < ForMenuOrScreenOrPathOrRights Then
                Return ""
            Else
                RetVal = HdnVal(ForMenuOrScreenOrPathOrRights - 1)
                Return RetVal
            End If
        Catch
            Throw
        End Try
    End Function
    Private Function FnGetUnAuthorizedId(ByVal MenuId As String, ByVal KeyFields As String)
        Try

            Dim UnAuth(2) As String
            Dim UNQID As String
            UNQID = Session("UNQID")
            UnAuth = objUIFunctions.FnGetUnAuthorizedId(UNQID, MenuId, KeyFields)
            Return UnAuth
        Catch
            Throw
        End Try
    End Function


End Class
