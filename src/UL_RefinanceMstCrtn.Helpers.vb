Imports System.Xml
Imports System.Exception
Partial Public Class UL_RefinanceMstCrtn
    Inherits System.Web.UI.Page

#Region "Variables"
    'ColnEntVar is the main collection which hold the screen values

    'for retriving Query string

#End Region

#Region "GHU events"
    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            Dim StrAcr, StrSrc, StrMPTag As String
            Dim StrMnId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            Dim ScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            StrMPTag = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            StrAcr = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            Select Case ToolTxt.Value.Trim()
                Case "G" '"GetDraft"
                    If Not blnFrmShowMsg Then  ''Untill messages are not set for Funtional Audit Trail, condition is added
                        'added funtional audit trail function
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(ScrId & "CALLED", "G")
                        FnChangeColValues("evOprtnTag", "G", False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnId & "&SCR=" & ScrId & "&MPT=" & StrMPTag & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnId & "&SCR=" & ScrId & "&MPT=" & StrMPTag, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", "G", False)
                        ProcGetDraftAction()
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                    End If
                Case "H" '"GetHistory"
                    If Not blnFrmShowMsg Then
                        'added funtional audit trail function
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(ScrId & "CALLED", "H")
                        FnChangeColValues("evOprtnTag", "H", False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnId & "&SCR=" & ScrId & "&MPT=" & StrMPTag & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnId & "&SCR=" & ScrId & "&MPT=" & StrMPTag, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", "H", False)
                        ProcGetHistoryAction()
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                    End If
                Case "U" '"GetUnauthorised"
                    If Not blnFrmShowMsg Then
                        'added funtional audit trail function
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(ScrId & "CALLED", "U")
                        FnChangeColValues("evOprtnTag", "U", False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnId & "&SCR=" & ScrId & "&MPT=" & StrMPTag & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnId & "&SCR=" & ScrId & "&MPT=" & StrMPTag, False)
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

#Region "GetIt"

    Private Function FnGetIt()
        Try
            Dim txtGetItVal As String = Request.Form("txtGetIt").ToUpper
            Dim colGetItResults As New Collection
            colGetItResults = objUIFunctions.FnGetItCommon(txtGetItVal, FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), Session("evUsrId"), Session("evJobRole"))
            If IsNothing(colGetItResults) Then
                SetFocus("txtGetIt")
                Exit Function
            End If
            Session("BtnTriggered") = "btnGetIt"
            If colGetItResults("HasValues") = -1 Then ''condition changed to comparision operator from bitwise operator as prec of = > is greater than bitwise and
                Dim tmpStr As String
                tmpStr = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = colGetItResults("MnuId") + "|"
                HdnPageQryStrVal.Value += colGetItResults("ScreenId") + "|"
                HdnPageQryStrVal.Value += colGetItResults("MenuPath") + "|"
                HdnPageQryStrVal.Value += colGetItResults("AccessRights") ''While clicking the function buttons from getit, querystring values are not getting set
                ''this will cause wrong acronym by finding header text from tbrow
                Session.Item(colGetItResults("ScreenId") & "CALLED") = colGetItResults("ScrAcronym") + StrSeperator
                Session.Item(colGetItResults("ScreenId") & "CALLED") += colGetItResults("ScrType") + StrSeperator
                Session.Item(colGetItResults("ScreenId") & "CALLED") += colGetItResults("Mode") + StrSeperator
                Session.Item(colGetItResults("ScreenId") & "CALLED") += colGetItResults("KeyFields")
                Session.Item(colGetItResults("ScreenId") & "PrntTlBarAXN") = colGetItResults("Mode")
                If colGetItResults("SplitLength") > 1 Then
                    Select Case UCase(colGetItResults("ScrType"))
                        Case "EV"
                            Session("evScrType") = "EV"
                            RegisterStartupScript("OpenNewWindow", colGetItResults("PageType"))
                        Case "N"
                            RegisterStartupScript("OpenNewWindow", colGetItResults("PageType"))
                        Case Else
                            Response.Redirect(colGetItResults("PageType"), False)
                    End Select
                Else
                    Response.Redirect(colGetItResults("PageType"), False)
                End If
                HdnPageQryStrVal.Value = tmpStr ''after redirect, this line needed because as response.redirect is not throwing the exception, 
                ''this line is not getting executed which causing problems in setting of the pagetype sessions
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "collection"
    'to change the column values
    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Try
            Dim i As Integer
            For i = 0 To UBound(ColnEntVar)
                If ColnEntVar(i).Item("NAME") = ItemName Then
                    Dim StrTmp As Object
                    StrTmp = ColnEntVar(i).Item("INNERTEXT")
                    ColnEntVar(i).Remove("INNERTEXT")
                    If Append = True Then
                        ColnEntVar(i).Add(StrTmp + ItemValue, "INNERTEXT", , )
                    Else
                        ColnEntVar(i).Add(ItemValue, "INNERTEXT", , )
                    End If

                End If
            Next
        Catch
            Throw
        End Try
    End Function

    'to return the column value
    Public Function FnRtnColValue(ByVal ItemName As String) As String
        Try
            Dim i As Integer
            FnRtnColValue = "" 'to return empty when the column is not available
            If Not IsNothing(ColnEntVar) Then
                For i = 0 To UBound(ColnEntVar)
                    If ColnEntVar(i).Item("NAME") = ItemName Then
                        FnRtnColValue = ColnEntVar(i).Item("INNERTEXT")
                        Exit For
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

    '************************************************
    'To Check the xml string passed has messages based on Msgtype 
    '************************************************
    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Dim xDoc As XmlDocument
        Dim xEle As XmlNode
        Dim Cnt As Integer
        Try
            xDoc = New XmlDocument
            xDoc.LoadXml(StrXML)
            xEle = xDoc.SelectSingleNode("ERRMSG")
            Cnt = xEle.SelectNodes("*[translate(name(), 'abcdefghijklmnopqrstuvwxyz', 'ABCDEFGHIJKLMNOPQRSTUVWXYZ') = '" & UCase(MsgType) & "']").Count
            If Cnt > 0 Then
                FnIsMsgTypeExist = True
            End If
        Catch
            Throw
        End Try
    End Function

    'Function to get the messagebox properties from the err msg xml string and assign to the parameters
    Private Function FnMsgBoxSettings(ByVal XDoc As XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Dim xNod As XmlElement
        Try
            xNod = XDoc.SelectSingleNode("ERRMSG").Item("MSGBOXSET")
            StrBtnType = xNod.Item("BTNTYPE").InnerText
            StrDefFocus = xNod.Item("DEFFOCUS").InnerText
            StrDefEvent = xNod.Item("DEFEVENT").InnerText
            xNod = Nothing
        Catch
            Throw
        End Try
    End Function

    '*************************************************
    'Purpose : To Show Message pages as per return err Msg from B Logic
    'Parameters : Action,StrRtnErrMsg 
    'Calls : FnSetTagValue , FnIsMsgTypeExist
    '************************************************
    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        Dim StrMsgBoxBtnType, StrMsgBoxDefFocus, StrMsgBoxDefEvent As String
        Try
            Dim StrScrType, StrScript As String
            Dim xdoc As New XmlDocument
            xdoc.LoadXml(StrRtnErrMsg)
            Dim xRoot As XmlNode
            xRoot = xdoc.SelectSingleNode("ERRMSG")
            If xRoot.SelectNodes("MSGBOXSET").Count > 0 Then
                FnMsgBoxSettings(xdoc, StrMsgBoxBtnType, StrMsgBoxDefFocus, StrMsgBoxDefEvent)
            Else
                Select Case Action
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "PB", "Z", "CN", "AP" 'AP added for approval function acronym
                        StrMsgBoxBtnType = "ok"
                        StrMsgBoxDefFocus = "ok"
                        StrMsgBoxDefEvent = "ok"
                    Case "C", "A", "E"
                        Dim blnMsgTypeEx As Boolean = FnIsMsgTypeExist(StrRtnErrMsg, UCase("BRExceptions"))
                        If blnMsgTypeEx Then
                            StrRtnErrMsg = FnSetTagValue(StrRtnErrMsg, "MSGVALUE", " Do You Want to Continue? ")
                            StrMsgBoxBtnType = "yesno"
                            StrMsgBoxDefFocus = "yes"
                            StrMsgBoxDefEvent = "no"
                        Else
                            StrMsgBoxBtnType = "ok"
                            StrMsgBoxDefFocus = "ok"
                            StrMsgBoxDefEvent = "ok"
                        End If
                End Select
            End If

            Dim blnMsgValEx As Boolean = (Action = "E") And (FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "")
            If blnMsgValEx Then
                FnRetriveFromDs()
                Exit Function
            Else
                StrScript = "<SCRIPT language='javascript'>FnDispMsg('" & System.Web.HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) & "','','','" & System.Web.HttpUtility.JavaScriptStringEncode(StrMsgBoxBtnType) & "', 'Alert',true,'" & System.Web.HttpUtility.JavaScriptStringEncode(StrMsgBoxDefFocus) & "','" & System.Web.HttpUtility.JavaScriptStringEncode(StrMsgBoxDefEvent) & "');"
            End If
            If AfterTbAction And FnIsMsgTypeExist(StrRtnErrMsg, UCase("Process")) Then
                If Not Me.ViewState("ScrType") = Nothing Then
                    StrScrType = Me.ViewState("ScrType")
                Else
                    If blnHasChildPage Then StrScrType = "Y" Else StrScrType = "N"
                End If
                HdnScrType.Value = Trim(StrScrType)
                StrScript += "FnAfterTBaction('" & Trim(StrScrType) & "');"
            ElseIf FnIsMsgTypeExist(StrRtnErrMsg, UCase("Validations")) Then
                ToolTxt.Value = Me.ViewState("PreTBAction")
                If Not Me.ViewState("ScrType") = Nothing Then
                    StrScrType = Me.ViewState("ScrType")
                Else
                    If blnHasChildPage Then StrScrType = "Y" Else StrScrType = "N"
                End If
                HdnScrType.Value = Trim(StrScrType)
                StrScript += "objTB.Build('" & Trim(StrScrType) & "');objTB.fnChangeTBBtn('" & Trim(StrScrType) & "');"
            End If
            StrScript += "</SCRIPT>"
            RegisterStartupScript("ErrorMsg", StrScript)
            Me.ViewState("StrRtnErrMsg") = StrRtnErrMsg
        Catch
            Throw
        End Try
    End Function

#Region "Common Xml Add function"
    'This Function returns the xml string after a setting a new value to given tag
    'Also if tagname has the same name form more than one node, only the first node will be considered
    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Dim xmlDoc As XmlDocument
        Dim elem As XmlElement
        Try
            xmlDoc = New XmlDocument
            xmlDoc.LoadXml(XMLStr)
            'Only set the first occurence of the TagName
            elem = DirectCast(xmlDoc.GetElementsByTagName(TagName).Item(0), XmlElement)
            elem.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") & value
            Return xmlDoc.InnerXml
        Catch
            Throw
        End Try
    End Function

    'This Function returns the values of a Tag
    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Dim xdoc As XmlDocument
        Dim xnodLst As XmlNodeList
        Try
            xdoc = New XmlDocument
            xdoc.LoadXml(Str)
            xnodLst = xdoc.GetElementsByTagName(TagName)
            If xnodLst.Count > 0 Then
                Return xnodLst.Item(0).InnerXml
            Else
                Return ""
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Page Load Related : Related to Query Vars"
    'Choosing the part of the string 1-MnuId,2-ScrId,3-MpTag,4-ActRgt
    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        Dim tmpListPageDetails(4) As String
        Try
            tmpListPageDetails = Split(Value, "|")
            If tmpListPageDetails.Length >= ForMenuOrScreenOrPathOrRights Then
                FnRetPageHdnVal = tmpListPageDetails(ForMenuOrScreenOrPathOrRights - 1)
            Else
                FnRetPageHdnVal = ""
            End If
        Catch
            Throw
        End Try
    End Function
#End Region


    Private Function FnGetUnAuthorizedId(ByVal MenuId As String, ByVal KeyFields As String)
        Dim UnAuthId(2) As String
        Try
            Dim stSession As String = Session("UNQID")
            UnAuthId = objUIFunctions.FnGetUnAuthorizedId(stSession, MenuId, KeyFields)
            Return UnAuthId
        Catch
            Throw
        End Try
    End Function
#Region "Session Initiliaze"
    Private Function FnInitScrSessions()
        Try
            Dim StrTmp As String = HdnPageQryStrVal.Value
            If Not Request.QueryString("MID") = "" Then
                HdnPageQryStrVal.Value = Request.QueryString("MID") & "|"
            Else
                HdnPageQryStrVal.Value = FnRetPageHdnVal(StrTmp, 1) & "|"
            End If
            If Not Request.QueryString("SCR") = "" Then
                HdnPageQryStrVal.Value += Request.QueryString("SCR") & "|"
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(StrTmp, 2) & "|"
            End If
            If Not Request.QueryString("MPT") = "" Then
                HdnPageQryStrVal.Value += Request.QueryString("MPT") & "|"
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(StrTmp, 3) & "|"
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
#End Region

End Class
