Imports OM_CustInfo
Imports System.Collections.Generic

Partial Public Class UL_Claim_Reject
    Inherits System.Web.UI.Page
    'SIT1_201 Common ToolBarAction Function

    'USe IsChildPage to identify the child page that particular screen opened by "&CHILD=ABC" otherwise "" / blank 
    'USe blnHasChildPage to identify the parent page that have one or more child screen.
    'USE StrAddPageName to call the Child Page URL path

    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Try
            Dim intRowLoop As Integer
            Dim innertext
            For intRowLoop = 0 To UBound(ColnEntVar)
                If ColnEntVar(intRowLoop).Item("NAME") = ItemName Then
                    innertext = ColnEntVar(intRowLoop).Item("INNERTEXT")
                    ColnEntVar(intRowLoop).Remove("INNERTEXT")
                    If Append = True Then
                        ColnEntVar(intRowLoop).Add(innertext + ItemValue, "INNERTEXT")
                    Else
                        ColnEntVar(intRowLoop).Add(ItemValue, "INNERTEXT")

                    End If

                End If
            Next
        Catch
            Throw
        End Try
    End Function

    Public Function FnRtnColValue(ByVal ItemName As String) As String
        Try
            Dim intRowLoop As Integer
            Dim StrValues As String
            StrValues = ""
            If Not (IsNothing(ColnEntVar)) Then
                For intRowLoop = 0 To UBound(ColnEntVar)
                    If ColnEntVar(intRowLoop).Item("NAME") = ItemName Then
                        StrValues = ColnEntVar(intRowLoop).Item("INNERTEXT")
                        Exit For
                    End If
                Next
            End If
            Return StrValues
        Catch
            Throw
        End Try
    End Function

    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            Dim StrAccessRights As String
            Dim StrMenuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            Dim StrMenuPath As String
            Dim StrScreenId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            StrMenuPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            StrAccessRights = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            If ToolTxt.Value.Trim = "G" Then
                If Not blnFrmShowMsg Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScreenId & "CALLED", "G")
                    FnChangeColValues("evOprtnTag", "G")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRights & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRights & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "G")
                    ProcGetDraftAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim = "H" Then
                If Not blnFrmShowMsg Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScreenId & "CALLED", "H")
                    FnChangeColValues("evOprtnTag", "H")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRights & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRights & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "H")
                    ProcGetHistoryAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim = "U" Then
                If Not blnFrmShowMsg Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScreenId & "CALLED", "U")
                    FnChangeColValues("evOprtnTag", "U")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRights & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRights & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath, False)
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
            Dim StrGetDet As String
            ''SIT1_203 New Common Getit Function
            StrGetDet = Request.Form("txtGetIt").ToUpper
            Dim coloutval As New Collection
            coloutval = objUIFunctions.FnGetItCommon(StrGetDet, FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), Session("evUsrId"), Session("evJobRole"))
            'SIt1_207Set Focus Text Box as per input Provided
            If (IsNothing(coloutval)) Then
                SetFocus("txtGetIt")
                Exit Function
            End If
            'SIT1_205 Added to Set session variable to redirect to BtnGetIt Tooltip Links
            Session("BtnTriggered") = "btnGetIt"
            If (coloutval("HasValues") = -1) Then
                Dim StrHdnPageQryStrVal As String = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = coloutval("MnuId") + "|"
                HdnPageQryStrVal.Value += coloutval("ScreenId") + "|"
                HdnPageQryStrVal.Value += coloutval("MenuPath") + "|"
                HdnPageQryStrVal.Value += coloutval("AccessRights")
                Session.Item(coloutval("ScreenId") & "CALLED") = coloutval("ScrAcronym") + StrSeperator
                Session.Item(coloutval("ScreenId") & "CALLED") += coloutval("ScrType") + StrSeperator
                Session.Item(coloutval("ScreenId") & "CALLED") += coloutval("Mode") + StrSeperator
                Session.Item(coloutval("ScreenId") & "CALLED") += coloutval("KeyFields")

                Session.Item(coloutval("ScreenId") & "PrntTlBarAXN") = coloutval("Mode")


                If coloutval("SplitLength") > 1 Then
                    If UCase(coloutval("ScrType")) = "EV" Then

                        Session.Item("evScrType") = "EV"
                        RegisterStartupScript("OpenNewWindow", coloutval("PageType"))
                    ElseIf UCase(coloutval("ScrType")) = "N" Then

                        RegisterStartupScript("OpenNewWindow", coloutval("PageType"))
                    Else
                        Response.Redirect(coloutval("PageType"), False)
                    End If
                Else
                    Response.Redirect(coloutval("PageType"), False)
                End If
                HdnPageQryStrVal.Value = StrHdnPageQryStrVal
            End If
        Catch
            Throw
        End Try
    End Function



#Region "Message Handling"
    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Dim MsgCount As Integer
        Dim xMLErrNode As Xml.XmlNode
        Try
            Dim xMLDocument As New Xml.XmlDocument
            xMLDocument.XmlResolver = Nothing
            xMLDocument.LoadXml(StrXML)
            xMLErrNode = xMLDocument.SelectSingleNode("ERRMSG")
            MsgCount = xMLErrNode.SelectNodes("*[translate(name(), 'abcdefghijklmnopqrstuvwxyz', 'ABCDEFGHIJKLMNOPQRSTUVWXYZ') = '" & UCase(MsgType) & "']").Count
            If MsgCount > 0 Then
                Return True
            End If
        Catch
            Throw
        End Try

    End Function
    Private Function FnMsgBoxSettings(ByVal XDoc As Xml.XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Try
            Dim xmlelm As Xml.XmlElement
            xmlelm = XDoc.SelectSingleNode("ERRMSG").Item("MSGBOXSET")
            StrBtnType = xmlelm.Item("BTNTYPE").InnerText
            StrDefFocus = xmlelm.Item("DEFFOCUS").InnerText
            StrDefEvent = xmlelm.Item("DEFEVENT").InnerText
            xmlelm = Nothing
        Catch
            Throw
        End Try
    End Function
    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        Try

            Dim xmlDoc As New Xml.XmlDocument
            Dim StrScript As String
            Dim BtnType As String
            Dim DefFocus As String
            Dim DefEvent As String
            Dim xmlEle As Xml.XmlNode


            Dim StrScrType As String

            xmlDoc.XmlResolver = Nothing
            xmlDoc.LoadXml(StrRtnErrMsg)
            xmlEle = xmlDoc.SelectSingleNode("ERRMSG")
            If xmlEle.SelectNodes("MSGBOXSET").Count > 0 Then
                FnMsgBoxSettings(xmlDoc, BtnType, DefEvent, DefFocus)
            Else
                Select Case Action
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "PB", "Z", "CN", "AP"
                        'FETCH, VIEW, DELETE, NEW, MODIFY, RESET, HISTORY, GET DRAFT, GET UNAUTHORISED,
                        'PREVIEW BEFORE POSTING, AUTHORIZE, CANCEL, APPROVE
                        BtnType = "ok"
                        DefEvent = "ok"
                        DefFocus = "ok"
                    Case "C", "A", "E"                      'SAVE, ADD OR EXIT
                        Dim Res As Boolean
                        Res = FnIsMsgTypeExist(StrRtnErrMsg, UCase("BRExceptions"))
                        If Res = True Then
                            'NOTE :: 3 Param Send to Function are Required for FnSetTagValue Function. We cannot send these values as a Literals
                            StrRtnErrMsg = FnSetTagValue(StrRtnErrMsg, "MSGVALUE", " Do You Want to Continue? ")
                            BtnType = "yesno"
                            DefEvent = "yes"
                            DefFocus = "no"
                        Else
                            BtnType = "ok"
                            DefEvent = "ok"
                            DefFocus = "ok"
                        End If

                End Select
            End If
            If Action = "E" And (FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "") Then
                FnRetriveFromDs()
            Else
                StrScript = "<SCRIPT language='javascript'>FnDispMsg(" & "'" & HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) & "'" & "," & "''" & "," & "''" & "," & "'" & BtnType & "'" & ", " & "'Alert'" & ",true" & "," & "'" & DefEvent & "'" & "," & "'" & DefFocus & "'" & ");"
                If AfterTbAction = True And FnIsMsgTypeExist(StrRtnErrMsg, UCase("Process")) = True Then
                    If Not Me.ViewState("ScrType") = Nothing Then
                        StrScrType = ViewState("ScrType")
                    Else
                        If blnHasChildPage = True Then
                            StrScrType = "Y"
                        Else
                            StrScrType = "N"
                        End If
                    End If
                    HdnScrType.Value = Trim(StrScrType)
                    StrScript = StrScript & "FnAfterTBaction(" & "'" & Trim(StrScrType) & "'" & ");"
                ElseIf FnIsMsgTypeExist(StrRtnErrMsg, UCase("Validations")) = True Then

                    ToolTxt.Value = ViewState("PreTBAction")
                    If Not Me.ViewState("ScrType") = Nothing Then
                        StrScrType = ViewState("ScrType")
                    Else
                        If blnHasChildPage = True Then
                            StrScrType = "Y"
                        Else
                            StrScrType = "N"
                        End If
                    End If
                    HdnScrType.Value = Trim(StrScrType)
                    StrScript = StrScript & "objTB.Build(" & "'" & Trim(StrScrType) & "');" & "objTB.fnChangeTBBtn(" & "'" & Trim(StrScrType) & "');"
                End If
                StrScript = StrScript & "</SCRIPT>"
                RegisterStartupScript("ErrorMsg", StrScript)
                Me.ViewState("StrRtnErrMsg") = StrRtnErrMsg
            End If
        Catch
            Throw
        End Try
    End Function
    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Try
            Dim xmlDoc As New Xml.XmlDocument
            Dim xmlElmRoot As Xml.XmlElement
            Dim xmlFieldList As Xml.XmlNodeList
            xmlDoc.XmlResolver = Nothing
            xmlDoc.LoadXml(XMLStr)
            xmlElmRoot = xmlDoc.GetElementsByTagName(TagName).Item(0)
            xmlElmRoot.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") + value
            Return xmlDoc.InnerXml
        Catch
            Throw
        End Try

    End Function

    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Try
            Dim xmlDoc As New Xml.XmlDocument
            Dim xmlFieldList As Xml.XmlNodeList
            xmlDoc.XmlResolver = Nothing
            xmlDoc.LoadXml(Str)
            xmlFieldList = xmlDoc.GetElementsByTagName(TagName)
            If xmlFieldList.Count > 0 Then
                Return xmlFieldList(0).InnerXml
            End If
            Return ""
        Catch
            Throw
        End Try
    End Function
#End Region

    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        Try
            Dim StrFrmHdnVal(4) As String
            StrFrmHdnVal = Split(Value, "|")
            If StrFrmHdnVal.Length >= ForMenuOrScreenOrPathOrRights Then
                Return StrFrmHdnVal(ForMenuOrScreenOrPathOrRights - 1)
            Else
                Return ""
            End If
        Catch
            Throw
        End Try
    End Function
    Private Function FnGetUnAuthorizedId(ByVal MenuId As String, ByVal KeyFields As String)
        Try
            Dim StrUnAuthFields(2) As String
            Dim UnqstSsnID As String
            UnqstSsnID = Session("UNQID")
            StrUnAuthFields = objUIFunctions.FnGetUnAuthorizedId(UnqstSsnID, MenuId, KeyFields)
            Return StrUnAuthFields
        Catch
            Throw
        End Try

    End Function
    Private Function FnInitScrSessions()
        Try
            Dim StrPrevHdnPageVal As String
            StrPrevHdnPageVal = HdnPageQryStrVal.Value
            If Not Request.QueryString("MID") = "" Then
                HdnPageQryStrVal.Value = Request.QueryString("MID") + "|"
            Else
                HdnPageQryStrVal.Value = FnRetPageHdnVal(StrPrevHdnPageVal, 1) + "|"
            End If
            If Not Request.QueryString("SCR") = "" Then
                HdnPageQryStrVal.Value += Request.QueryString("SCR") + "|"
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(StrPrevHdnPageVal, 2) + "|"
            End If
            If Not Request.QueryString("MPT") = "" Then
                HdnPageQryStrVal.Value += Request.QueryString("MPT") + "|"
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(StrPrevHdnPageVal, 3) + "|"
            End If
            If Not Request.QueryString("ACR") = "" Then
                HdnPageQryStrVal.Value += Request.QueryString("ACR")
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(StrPrevHdnPageVal, 4)
            End If
            If Not FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) = "" Then
                HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            End If
        Catch
            Throw
        End Try
    End Function
End Class
