#Region "Options"

Option Explicit On

#End Region

#Region "Imports"

Imports System
Imports System.Web.UI
Imports System.Web
Imports System.Web.UI.WebControls
Imports System.Xml

#End Region

Partial Public Class UL_Claim_Replinish
    Inherits System.Web.UI.Page

#Region "Private Constants"

#End Region

#Region "Objects"

    'Page Level Object

    'Page Level Array


#End Region

#Region "Controls"
#End Region

#Region "Form Varibales"
#End Region

#Region "Button events"

    ''' <summary>
    ''' Perform Get Draft,Get History,Get Unauthorised,State as required
    ''' </summary>
    ''' <param name="Action">Get Draft,Get History,Get Unauthorised</param>
    ''' <remarks></remarks>
    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            Dim strACR As String
            Dim strMenuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            Dim strMainMenuPath As String
            Dim strScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            strMainMenuPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)    'Get Path
            strACR = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) 'Get Access Rights
            If ToolTxt.Value.Trim = "G" Then
                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    'Call Audit Trail Function For Get draft
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    'Grand selection page
                    Session.Add(strScrId & "CALLED", "G")

                    FnChangeColValues("evOprtnTag", "G")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMainMenuPath & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMainMenuPath & "", False)
                    End If

                Else
                    FnChangeColValues("evOprtnTag", "G")
                    ProcGetDraftAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If


            ElseIf ToolTxt.Value.Trim = "H" Then
                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                    'Call Audit Trail Function For Get History
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    'Grand selection page
                    Session.Add(strScrId & "CALLED", "H")

                    FnChangeColValues("evOprtnTag", "H")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMainMenuPath & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMainMenuPath & "", False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "H")
                    ProcGetHistoryAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If

            ElseIf ToolTxt.Value.Trim = "U" Then
                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    'Call Audit Trail Function For Get Unauthorised
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    'Grand selection page
                    Session.Add(strScrId & "CALLED", "U")
                    FnChangeColValues("evOprtnTag", "U")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMainMenuPath & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMainMenuPath & "", False)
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
    ''' <summary>
    ''' Imitates the fuctionality of GetIt button
    ''' </summary>
    ''' <remarks></remarks>
    Private Function FnGetIt()
        Try

            Dim StrGetIt As String = Request.Form("txtGetIt").ToUpper
            Dim colMenu As New Collection
            colMenu = objUIFunctions.FnGetItCommon(StrGetIt, FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), CType(Session("evUsrId"), String), CType(Session("evJobRole"), String))
            If IsNothing(colMenu) Then
                SetFocus("txtGetIt")
                Exit Function
            End If
            Session("BtnTriggered") = "btnGetIt"
            If colMenu("HasValues") = -1 Then
                Dim strOldPageQryStrVal As String
                strOldPageQryStrVal = HdnPageQryStrVal.Value
                'Save Menu Id,ScreenId and MenuPath
                HdnPageQryStrVal.Value = colMenu("MnuId") + "|"
                HdnPageQryStrVal.Value += colMenu("ScreenId") + "|"
                HdnPageQryStrVal.Value += colMenu("MenuPath") + "|"
                HdnPageQryStrVal.Value += colMenu("AccessRights")

                Session.Item(colMenu("ScreenId") & "CALLED") = colMenu("ScrAcronym") + StrSeperator

                Session.Item(colMenu("ScreenId") & "CALLED") += colMenu("ScrType") + StrSeperator
                Session.Item(colMenu("ScreenId") & "CALLED") += colMenu("Mode") + StrSeperator
                Session.Item(colMenu("ScreenId") & "CALLED") += colMenu("KeyFields")

                Session.Item(colMenu("ScreenId") & "PrntTlBarAXN") = colMenu("Mode")
                If colMenu("SplitLength") > 1 Then
                    Select Case UCase(colMenu("ScrType"))
                        Case "EV"
                            Session("evScrType") = "EV"
                            RegisterStartupScript("OpenNewWindow", colMenu("PageType"))
                        Case "N"
                            RegisterStartupScript("OpenNewWindow", colMenu("PageType"))
                        Case Else
                            Response.Redirect(colMenu("PageType"), False)
                    End Select
                Else
                    Response.Redirect(colMenu("PageType"), False)
                End If
                HdnPageQryStrVal.Value = strOldPageQryStrVal
            End If
        Catch
            Throw
        End Try
    End Function
    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Try
            Dim intI As Integer
            Dim intUb As Integer
            intUb = UBound(ColnEntVar)
            For intI = 0 To intUb
                If ColnEntVar(intI).Item("NAME") = ItemName Then
                    Dim sinnertext As Object = ColnEntVar(intI).Item("INNERTEXT")
                    ColnEntVar(intI).Remove("INNERTEXT")
                    If Append Then
                        ColnEntVar(intI).Add(sinnertext + CObj(ItemValue), "INNERTEXT")
                    Else
                        ColnEntVar(intI).Add(ItemValue, "INNERTEXT")
                    End If

                End If
            Next
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns Column Value of Entity Var Array basing on Passed  Column Name
    ''' </summary>
    ''' <param name="ItemName">Name of the Column whose Value is Requried</param>
    ''' <returns>Corresponding Column Value</returns>
    ''' <remarks></remarks>
    Public Function FnRtnColValue(ByVal ItemName As String) As String
        Try
            Dim intI As Integer
            Dim intUb As Integer
            FnRtnColValue = ""
            If Not IsNothing(ColnEntVar) Then
                intUb = UBound(ColnEntVar)

                For intI = 0 To intUb
                    If ColnEntVar(intI).Item("NAME") = ItemName Then
                        FnRtnColValue = ColnEntVar(intI).Item("INNERTEXT")
                        Exit For
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Function check the XML Passed contains a particular node
    ''' </summary>
    ''' <param name="StrXML">XML Message to be validated</param>
    ''' <param name="MsgType">Tag for checking if the exist</param>
    ''' <returns>True if exists else False</returns>
    ''' <remarks></remarks>
    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Try
            Dim XDoc As XmlDocument = New XmlDocument
            Dim errNode As XmlNode
            Dim MsgCount As Integer
            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(StrXML)
            errNode = XDoc.SelectSingleNode("ERRMSG") 'Get the error node
            MsgCount = errNode.SelectNodes("*[translate(name(), 'abcdefghijklmnopqrstuvwxyz', 'ABCDEFGHIJKLMNOPQRSTUVWXYZ') = '" & UCase(MsgType) & "']").Count
            If MsgCount > 0 Then FnIsMsgTypeExist = True
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Function to set follwing variables as per the XML for Message Box
    ''' </summary>
    ''' <param name="XDoc">XML Doc Varible to read from</param>
    ''' <param name="StrBtnType">Corresponding Btn Type</param>
    ''' <param name="StrDefFocus">Default Focus for Ok/Yes</param>
    ''' <param name="StrDefEvent">Default event for Ok/Yes</param>
    ''' <remarks></remarks>
    Private Function FnMsgBoxSettings(ByVal XDoc As XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Dim MsgBoxSetNode As XmlElement

        Try
            MsgBoxSetNode = CType(XDoc.SelectSingleNode("ERRMSG").Item("MSGBOXSET"), System.Xml.XmlElement)  'Get the MSGBOXSET node
            StrBtnType = MsgBoxSetNode.Item("BTNTYPE").InnerText
            StrDefFocus = MsgBoxSetNode.Item("DEFFOCUS").InnerText
            StrDefEvent = MsgBoxSetNode.Item("DEFEVENT").InnerText
            MsgBoxSetNode = Nothing
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Function to Redirect to Message Page
    ''' </summary>
    ''' <param name="Action">Present Tool Bar Action done</param>
    ''' <remarks></remarks>
    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)

        Try
            Dim StrShowMsg As String 'To frame the message box
            Dim StrCurrScrType As String
            Dim XDoc As XmlDocument = New XmlDocument
            Dim errNode As XmlNode
            Dim blnAskBR As Boolean
            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(StrRtnErrMsg)
            errNode = XDoc.SelectSingleNode("ERRMSG") 'Get the error node
            Dim StrBtnType, StrDefFocus, StrDefEvent As String
            If errNode.SelectNodes("MSGBOXSET").Count > 0 Then
                FnMsgBoxSettings(XDoc, StrBtnType, StrDefFocus, StrDefEvent)
            Else
                Select Case Action
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "PB", "Z", "CN", "AP" 'Firm, View, Delete, New, Modify, Reset
                        StrBtnType = "ok" : StrDefFocus = "ok" : StrDefEvent = "ok"
                    Case "C", "A", "E"                                                  'Cancel, Authrise And Exit
                        blnAskBR = FnIsMsgTypeExist(StrRtnErrMsg, UCase("BRExceptions"))
                        If blnAskBR Then
                            StrRtnErrMsg = FnSetTagValue(StrRtnErrMsg, "MSGVALUE", " Do You Want to Continue? ") : StrBtnType = "yesno" : StrDefFocus = "yes" : StrDefEvent = "no"
                        Else
                            StrBtnType = "ok" : StrDefFocus = "ok" : StrDefEvent = "ok"
                        End If

                End Select
            End If

            If Action = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "" Then
                FnRetriveFromDs()
            Else

                StrShowMsg = "<SCRIPT language='javascript'>FnDispMsg('" & HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) & "','','','" & HttpUtility.JavaScriptStringEncode(StrBtnType) & "', 'Alert',true,'" & HttpUtility.JavaScriptStringEncode(StrDefFocus) & "','" & HttpUtility.JavaScriptStringEncode(StrDefEvent) & "');"

                If AfterTbAction And FnIsMsgTypeExist(StrRtnErrMsg, UCase("Process")) Then
                    If Me.ViewState("ScrType") <> Nothing Then
                        StrCurrScrType = Me.ViewState("ScrType")
                    Else
                        If blnHasChildPage Then
                            StrCurrScrType = "Y"
                        Else
                            StrCurrScrType = "N"
                        End If
                    End If
                    HdnScrType.Value = Trim(StrCurrScrType)
                    StrShowMsg = StrShowMsg & "FnAfterTBaction('" & Trim(StrCurrScrType) & "');"
                ElseIf FnIsMsgTypeExist(StrRtnErrMsg, UCase("Validations")) Then
                    ToolTxt.Value = Me.ViewState("PreTBAction")
                    If Me.ViewState("ScrType") <> Nothing Then
                        StrCurrScrType = Me.ViewState("ScrType")
                    Else
                        If blnHasChildPage Then
                            StrCurrScrType = "Y"
                        Else
                            StrCurrScrType = "N"
                        End If
                    End If
                    HdnScrType.Value = Trim(StrCurrScrType)
                    StrShowMsg = StrShowMsg & "objTB.Build('" & Trim(StrCurrScrType) & "');objTB.fnChangeTBBtn('" & Trim(StrCurrScrType) & "');"
                End If


                StrShowMsg = StrShowMsg + "</SCRIPT>"
                RegisterStartupScript("ErrorMsg", StrShowMsg)
                ViewState("StrRtnErrMsg") = StrRtnErrMsg
            End If
        Catch
            Throw
        End Try
    End Function
    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Try
            Dim XDoc As New XmlDocument
            Dim ErrNode As System.Xml.XmlElement
            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(XMLStr)
            ErrNode = CType(XDoc.GetElementsByTagName(TagName).Item(0), System.Xml.XmlElement)
            ErrNode.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") + value
            Return XDoc.InnerXml
        Catch
            Throw
        End Try

    End Function
    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Dim XDoc As New XmlDocument
        Dim XNodeList As XmlNodeList
        Try
            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(Str)
            XNodeList = XDoc.GetElementsByTagName(TagName)
            If XNodeList.Count > 0 Then
                Return XNodeList(0).InnerXml
            Else
                Return ""
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Function part"
    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        Dim StrPageQueryString(4) As String
        Try
            StrPageQueryString = Split(Value, "|")
            If Not StrPageQueryString.Length < ForMenuOrScreenOrPathOrRights Then
                Return StrPageQueryString(ForMenuOrScreenOrPathOrRights - 1)
            Else
                Return ""
            End If
        Catch
            Throw
        End Try
    End Function


    Private Function FnGetUnAuthorizedId(ByVal MenuId As String, ByVal KeyFields As String)
        Try
            Dim strData(2) As String
            Dim UnqId As String

            UnqId = Session("UNQID")
            strData = objUIFunctions.FnGetUnAuthorizedId(UnqId, MenuId, KeyFields)
            Return strData
        Catch
            Throw
        End Try
    End Function

    Private Function FnInitScrSessions()
        Try
            Dim strPrevQryStr As String
            strPrevQryStr = HdnPageQryStrVal.Value

            'Save Menu Id,ScreenId and MenuPath
            If Not Request.QueryString("MID") = "" Then
                HdnPageQryStrVal.Value = Request.QueryString("MID") + "|"
            Else
                HdnPageQryStrVal.Value = FnRetPageHdnVal(strPrevQryStr, 1) + "|"
            End If
            If Not Request.QueryString("SCR") = "" Then
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value + Request.QueryString("SCR") + "|"
            Else
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value + FnRetPageHdnVal(strPrevQryStr, 2) + "|"
            End If
            If Not Request.QueryString("MPT") = "" Then
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value + Request.QueryString("MPT") + "|"
            Else
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value + FnRetPageHdnVal(strPrevQryStr, 3) + "|"
            End If
            If Not Request.QueryString("ACR") = "" Then
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value + Request.QueryString("ACR")
            Else
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value + FnRetPageHdnVal(strPrevQryStr, 4)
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
