Imports System.Web.UI.WebControls
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web
Imports System.IO
Imports System.Xml
Imports System.Web.SessionState
Imports System.Web.Configuration
Imports System.Math
Imports System.Collections.ObjectModel
Imports System.Data.SqlClient

Partial Public Class UL_MonBenefit_Add
    Inherits System.Web.UI.Page

    'Multi-Lang Change
    'Multi-Lang Change

    'Child Page Implementation
    'Child Page Implementation

    'GetIt
    'GetIt

    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            Dim StrAccRights As String
            Dim StrMenuPath As String
            Dim StrScrId As String
            Dim StrMenuId As String
            StrMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            StrMenuPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            StrAccRights = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            If ToolTxt.Value.Trim = "G" Then
                If Not blnFrmShowMsg Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScrId & "CALLED", "G")

                    FnChangeColValues("evOprtnTag", "G")
                    'Filling Dataset after editing in form fields
                    AsgnEntColintoStorage()
                    'Filling Dataset after editing in form fields
                    AsgnDsfldsintoSession()

                    'Child Page Implementation
                    If IsChildPage = True Then
                        Response.Redirect("" & StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=" & "YES" & "", False)
                    Else
                        Response.Redirect("" & StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType & "", False)
                    End If
                    'Child Page Implementation
                Else
                    FnChangeColValues("evOprtnTag", "G")
                    'Fetching Dataset data into collection
                    ProcGetDraftAction()
                    'Filling Dataset after editing in form fields
                    AsgnEntColintoStorage()
                    'Filling Dataset after editing in form fields
                    AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim = "H" Then
                If Not blnFrmShowMsg Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScrId & "CALLED", "H")

                    FnChangeColValues("evOprtnTag", "H")
                    'Filling Dataset after editing in form fields
                    AsgnEntColintoStorage()
                    'Filling Dataset after editing in form fields
                    AsgnDsfldsintoSession()

                    'Child Page Implementation
                    If IsChildPage = True Then
                        Response.Redirect("" & StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=" & "YES" & "", False)
                    Else
                        Response.Redirect("" & StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType & "", False)
                    End If
                    'Child Page Implementation
                Else
                    FnChangeColValues("evOprtnTag", "H")
                    'Fetching Dataset data into collection
                    ProcGetHistoryAction()
                    'Filling Dataset after editing in form fields
                    AsgnEntColintoStorage()
                    'Filling Dataset after editing in form fields
                    AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim = "U" Then
                If Not blnFrmShowMsg Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScrId & "CALLED", "U")

                    FnChangeColValues("evOprtnTag", "U")
                    'Filling Dataset after editing in form fields
                    AsgnEntColintoStorage()
                    'Filling Dataset after editing in form fields
                    AsgnDsfldsintoSession()

                    'Child Page Implementation
                    If IsChildPage = True Then
                        Response.Redirect("" & StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=" & "YES" & "", False)
                    Else
                        Response.Redirect("" & StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType & "", False)
                    End If
                    'Child Page Implementation
                Else
                    FnChangeColValues("evOprtnTag", "U")
                    'Fetching Dataset data into collection
                    ProcGetUnauthorised()
                    'Filling Dataset after editing in form fields
                    AsgnEntColintoStorage()
                    'Filling Dataset after editing in form fields
                    AsgnDsfldsintoSession()
                End If
            End If
        Catch Ex As Exception
            Throw
        End Try
    End Function


    'GetIt
    Private Function FnGetIt()
        Try
            Dim StrSearchStr As String = Request.Form("txtGetIt").ToUpper
            Dim strval As String
            Dim Result As Collection
            Result = New Collection
            Result = objUIFunctions.FnGetItCommon(StrSearchStr, FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), Session("evUsrId"), Session("evJobRole"))
            If IsNothing(Result) Then
                SetFocus("txtGetIt")
            Else
                Session("BtnTriggered") = "btnGetIt"
                If Result("HasValues") = -1 Then
                    'this condition will occur only when a particular record is found.
                    'in case of invalid case ,ScrAcronym,Encr_ScrAcronym,ScreenId,encr_screenid,ScrType,PageType,Mode,KeyFields,SplitLength will be [Blank] 
                    strval = HdnPageQryStrVal.Value
                    HdnPageQryStrVal.Value = Result("MnuId") + "|"
                    HdnPageQryStrVal.Value += Result("ScreenId") + "|"
                    HdnPageQryStrVal.Value += Result("MenuPath") + "|"
                    HdnPageQryStrVal.Value += Result("AccessRights")
                    Session.Item(Result("ScreenId") & "CALLED") = Result("ScrAcronym") + StrSeperator
                    Session.Item(Result("ScreenId") & "CALLED") += Result("ScrType") + StrSeperator
                    Session.Item(Result("ScreenId") & "CALLED") += Result("Mode") + StrSeperator
                    Session.Item(Result("ScreenId") & "CALLED") += Result("KeyFields")
                    Session.Item(Result("ScreenId") & "PrntTlBarAXN") = Result("Mode")
                    If Result("SplitLength") > 1 Then
                        Select Case UCase(Result("ScrType"))
                            Case "EV"
                                Session("evScrType") = "EV"
                                RegisterStartupScript("OpenNewWindow", Result("PageType"))
                            Case "N"
                                RegisterStartupScript("OpenNewWindow", Result("PageType"))
                            Case Else
                                Response.Redirect(Result("PageType"), False)
                        End Select
                    Else
                        Response.Redirect(Result("PageType"), False)
                    End If
                    HdnPageQryStrVal.Value = strval
                End If
            End If
        Catch Ex As Exception
            Throw
        End Try
    End Function
    'GetIt

    'Method to change the values of particular column of a table in fetched data
    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Dim intColUBound As Integer
        Dim intColCount As Integer
        Dim strTempVar As Object
        Try
            intColUBound = UBound(ColnEntVar)
            For intColCount = 0 To intColUBound
                If ColnEntVar(intColCount).Item("NAME") = ItemName Then
                    strTempVar = ColnEntVar(intColCount).Item("INNERTEXT")
                    ColnEntVar(intColCount).Remove("INNERTEXT")
                    If Append Then
                        ColnEntVar(intColCount).Add(strTempVar + ItemValue, "INNERTEXT", Nothing, Nothing)
                    Else
                        ColnEntVar(intColCount).Add(ItemValue, "INNERTEXT", Nothing, Nothing)
                    End If
                End If
            Next
        Catch Ex As Exception
            Throw
        End Try
    End Function

    'Method to return the values of particular column 
    Public Function FnRtnColValue(ByVal ItemName As String) As String
        Dim intColUBound As Integer
        Dim intColCount As Integer
        Try
            FnRtnColValue = ""
            If Not IsNothing(ColnEntVar) Then
                intColUBound = UBound(ColnEntVar)
                For intColCount = 0 To intColUBound
                    If ColnEntVar(intColCount).Item("NAME") = ItemName Then
                        FnRtnColValue = ColnEntVar(intColCount).Item("INNERTEXT")
                        Exit For
                    End If
                Next
            End If
        Catch Ex As Exception
            Throw
        End Try
    End Function

    'Checks if the message type is present in the xml or not.
    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Try
            Dim xDoc As New XmlDocument()
            Dim xNode As XmlNode
            Dim xNodeList As XmlNodeList
            xDoc.XmlResolver = Nothing
            xDoc.LoadXml(StrXML)
            xNode = xDoc.SelectSingleNode("ERRMSG")
            xNodeList = xNode.SelectNodes("*[translate(name(), 'abcdefghijklmnopqrstuvwxyz', 'ABCDEFGHIJKLMNOPQRSTUVWXYZ') = '" & UCase(MsgType) & "']")
            If xNodeList.Count > 0 Then
                FnIsMsgTypeExist = True
            End If
        Catch Ex As Exception
            Throw
        End Try
    End Function

    Private Function FnMsgBoxSettings(ByVal XDoc As XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Try
            Dim xNode As XmlElement
            xNode = XDoc.SelectSingleNode("ERRMSG")("MSGBOXSET")
            StrBtnType = xNode("BTNTYPE").InnerText
            StrDefFocus = xNode("DEFFOCUS").InnerText
            StrDefEvent = xNode("DEFEVENT").InnerText
            xNode = Nothing
        Catch Ex As Exception
            Throw
        End Try
    End Function

    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        Dim StrBtnType As String
        Dim StrDefFocus As String
        Dim StrDefEvent As String
        Dim StrChildMsg As String
        Try
            Dim strScript As String
            Dim strCurScrType As String
            Dim xDoc As New XmlDocument()
            Dim xErrNode As XmlNode
            xDoc.XmlResolver = Nothing
            xDoc.LoadXml(StrRtnErrMsg)
            xErrNode = xDoc.SelectSingleNode("ERRMSG")
            'Custom Message Object Settings
            If xErrNode.SelectNodes("MSGBOXSET").Count > 0 Then
                'changes according to the MSGBOXSET in the XML file
                FnMsgBoxSettings(xDoc, StrBtnType, StrDefFocus, StrDefEvent)
            Else
                Select Case Action
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "PB", "Z", "AP", "P"
                        'okonly
                        StrBtnType = "ok"
                        StrDefFocus = "ok"
                        StrDefEvent = "ok"
                    Case "C", "A", "E"
                        'yesno
                        If FnIsMsgTypeExist(StrRtnErrMsg, UCase("BRExceptions")) Then
                            StrRtnErrMsg = FnSetTagValue(StrRtnErrMsg, "MSGVALUE", objTdll.FNReadResource("P038", strlang, "MSG"))
                            StrBtnType = "yesno"
                            StrDefFocus = "yes"
                            StrDefEvent = "no"
                        Else
                            StrBtnType = "ok"
                            StrDefFocus = "ok"
                            StrDefEvent = "ok"
                        End If
                    Case "CN" 'Child Page Implementation
                        If blnHasChildPage Then
                            StrChildMsg = objTdll.FNReadResource("P039", strlang, "MSG")
                            StrBtnType = "yesno"
                            StrDefFocus = "yes"
                            StrDefEvent = "yes"
                        Else
                            StrBtnType = "ok"
                            StrDefFocus = "ok"
                            StrDefEvent = "ok"
                        End If 'Child Page Implementation
                End Select
            End If
            If (Action = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "") Then
                FnRetriveFromDs()
            Else
                strScript = "<SCRIPT language='javascript'>FnDispMsg('" & HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) & "'," & _
                    "'','','" & StrBtnType & "', 'Alert',true,'" & _
                    StrDefFocus & "','" & StrDefEvent & "','" & HttpUtility.JavaScriptStringEncode(StrChildMsg) & "');"
                If AfterTbAction = True And FnIsMsgTypeExist(StrRtnErrMsg, UCase("Process")) Then
                    If Me.ViewState("ScrType") <> Nothing Then
                        strCurScrType = Me.ViewState("ScrType")
                    Else
                        If blnHasChildPage Then
                            strCurScrType = "Y"
                        Else
                            strCurScrType = "N"
                        End If
                    End If
                    HdnScrType.Value = Trim(strCurScrType)
                    strScript = strScript & "FnAfterTBaction('" & Trim(strCurScrType) & "');"
                Else
                    If FnIsMsgTypeExist(StrRtnErrMsg, UCase("Validations")) Then
                        ToolTxt.Value = Me.ViewState("PreTBAction")
                        If Me.ViewState("ScrType") <> Nothing Then
                            strCurScrType = Me.ViewState("ScrType")
                        Else
                            If blnHasChildPage Then
                                strCurScrType = "Y"
                            Else
                                strCurScrType = "N"
                            End If
                        End If
                        HdnScrType.Value = Trim(strCurScrType)
                        strScript = strScript & "objTB.Build('" & Trim(strCurScrType) & "');objTB.fnChangeTBBtn('" & Trim(strCurScrType) & "');"
                    End If
                End If
                strScript = strScript & "</SCRIPT>"
                RegisterStartupScript("ErrorMsg", strScript)
                Me.ViewState("StrRtnErrMsg") = StrRtnErrMsg
            End If
        Catch Ex As Exception
            Throw
        End Try
    End Function

    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Try
            Dim xDoc As New XmlDocument()
            Dim xEle As XmlElement
            xDoc.XmlResolver = Nothing
            xDoc.LoadXml(XMLStr)
            xEle = xDoc.GetElementsByTagName(TagName).Item(0)
            xEle.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") + value
            Return xDoc.InnerXml
        Catch Ex As Exception
            Throw
        End Try
    End Function

    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Try
            Dim xDoc As New XmlDocument
            Dim xNodeList As XmlNodeList
            xDoc.XmlResolver = Nothing
            xDoc.LoadXml(Str)
            xNodeList = xDoc.GetElementsByTagName(TagName)
            If xNodeList.Count > 0 Then
                Return xNodeList.Item(0).InnerXml
            Else
                Return ""
            End If
        Catch Ex As Exception
            Throw
        End Try
    End Function

    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        Try
            Dim StrVal(4) As String
            StrVal = Split(Value, "|")
            If StrVal.Length >= ForMenuOrScreenOrPathOrRights Then
                Return StrVal(ForMenuOrScreenOrPathOrRights - 1)
            Else
                Return ""
            End If

        Catch Ex As Exception
            Throw
        End Try
    End Function

    'Method added to call method of clsUIfunction to check if given ID has unAuthorised record or not. 
    Private Function FnGetUnAuthorizedId(ByVal MenuId As String, ByVal KeyFields As String)
        Try
            Dim StrUnAuthId(2) As String
            Dim strUnqId As String
            strUnqId = Session("UNQID")
            StrUnAuthId = objUIFunctions.FnGetUnAuthorizedId(strUnqId, MenuId, KeyFields)
            Return StrUnAuthId
        Catch ex As Exception
            Throw
        End Try
    End Function

End Class
