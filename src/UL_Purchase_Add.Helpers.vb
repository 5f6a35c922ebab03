Imports System
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Xml
Imports System.Web
Imports System.Web.SessionState
Imports System.Web.Configuration
Imports WELNONOFRW.FRW
Partial Public Class UL_Purchase_Add
       Inherits System.Web.UI.Page
    'Dll Initialization

    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            Dim StrMenuId As String = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1)
            Dim StrScreenId As String = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 2)
            Dim StrMenuPath As String = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 3)
            Dim StrAccessRights As String = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 4)

            If ToolTxt.Value.Trim = "G" Then
                '======================Start ===================
                If Not blnFrmShowMsg Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                End If
                '======================End ===================
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScreenId & "CALLED", "G")
                    FnChangeColValues("evOprtnTag", "G")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRights & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRights & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "G")
                    ProcGetDraftAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If


            ElseIf ToolTxt.Value.Trim = "H" Then
                '======================Start ===================
                If Not blnFrmShowMsg Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                End If
                '======================End ===================
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScreenId & "CALLED", "H")
                    FnChangeColValues("evOprtnTag", "H")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRights & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRights & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "H")
                    ProcGetHistoryAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If


            ElseIf ToolTxt.Value.Trim = "U" Then

                '======================Start ===================
                If Not blnFrmShowMsg Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                End If
                '======================End ===================

                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScreenId & "CALLED", "U")
                    FnChangeColValues("evOprtnTag", "U")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRights & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRights & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType, False)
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
            Dim inp As String = Request.Form("txtGetIt").ToUpper
            Dim colGetItResults As Collection
            colGetItResults = New Collection
            colGetItResults = objUIFunctions.FnGetItCommon(inp, FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 2), Session("evUsrId"), Session("evJobRole"))
            If IsNothing(colGetItResults) = True Then
                SetFocus("txtGetIt")
            Else
                Session("BtnTriggered") = "btnGetIt"
                If colGetItResults("HasValues") = -1 Then
                    Dim StrTemp As String
                    StrTemp = Me.HdnPageQryStrVal.Value
                    Me.HdnPageQryStrVal.Value = (colGetItResults("MnuId") + "|")
                    Me.HdnPageQryStrVal.Value += (colGetItResults("ScreenId") + "|")
                    Me.HdnPageQryStrVal.Value += (colGetItResults("MenuPath") + "|")
                    Me.HdnPageQryStrVal.Value += colGetItResults("AccessRights")

                    Session.Item(colGetItResults("ScreenId") & "CALLED") = colGetItResults("ScrAcronym") + StrSeperator
                    Session.Item(colGetItResults("ScreenId") & "CALLED") += colGetItResults("ScrType") + StrSeperator
                    ' The mode tells whether the page is called for update, to show the proper tool tip message to the user
                    Session.Item(colGetItResults("ScreenId") & "CALLED") += colGetItResults("Mode") + StrSeperator

                    Session.Item(colGetItResults("ScreenId") & "CALLED") = Session.Item(colGetItResults("ScreenId") & "CALLED") + colGetItResults("KeyFields")


                    Session(colGetItResults("ScreenId") & "PrntTlBarAXN") = colGetItResults("Mode")

                    If colGetItResults("SplitLength") > 1 Then
                        Select Case UCase(colGetItResults("ScrType"))
                            Case "EV" ' If it is EV - open in a new window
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
                    Me.HdnPageQryStrVal.Value = StrTemp
                End If
            End If
        Catch
            Throw
        End Try
    End Function
    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Dim StrOldValue As Object, Count As Integer
        Try
            For Count = 0 To UBound(ColnEntVar)
                If ColnEntVar(Count)("NAME") = ItemName Then
                    StrOldValue = ColnEntVar(Count)("INNERTEXT")
                    ColnEntVar(Count).Remove("INNERTEXT")
                    If Append Then
                        ColnEntVar(Count).Add(StrOldValue + ItemValue, "INNERTEXT")
                    Else
                        ColnEntVar(Count).Add(ItemValue, "INNERTEXT")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Function
    Public Function FnRtnColValue(ByVal ItemName As String) As String
        Dim intCount As Integer, IntCounter As Integer

        Try
            FnRtnColValue = ""
            If Not IsNothing(ColnEntVar) Then
                IntCounter = UBound(ColnEntVar)
                For intCount = 0 To IntCounter
                    If ColnEntVar(intCount)("NAME") = ItemName Then
                        FnRtnColValue = ColnEntVar(intCount)("INNERTEXT")
                        Exit For
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function
    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Dim XDoc As System.Xml.XmlDocument
        Dim XItems As System.Xml.XmlNode
        Dim XItem As System.Xml.XmlNode
        Dim ICount As Integer
        Try
            XDoc = New System.Xml.XmlDocument
            XDoc.LoadXml(StrXML)
            XItems = XDoc.SelectSingleNode("ERRMSG")
            ICount = XItems.SelectNodes("*[translate(name(), 'abcdefghijklmnopqrstuvwxyz', 'ABCDEFGHIJKLMNOPQRSTUVWXYZ') = '" & UCase(MsgType) & "']").Count
            If ICount > 0 Then
                FnIsMsgTypeExist = True
            End If
        Catch
            Throw
        End Try

    End Function


#Region "Message Function"

    Private Function FnMsgBoxSettings(ByVal XDoc As System.Xml.XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Dim xNode As XmlElement
        Try
            xNode = XDoc.SelectSingleNode("ERRMSG").Item("MSGBOXSET")
            StrBtnType = xNode.Item("BTNTYPE").InnerText
            StrDefFocus = xNode.Item("DEFFOCUS").InnerText
            StrDefEvent = xNode.Item("DEFEVENT").InnerText
            xNode = Nothing
        Catch
            Throw
        End Try
    End Function

    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        Try
            Dim XDoc As System.Xml.XmlDocument
            Dim XElt As System.Xml.XmlNode
            Dim StrMsg As String
            XDoc = New System.Xml.XmlDocument
            XDoc.LoadXml(StrRtnErrMsg)
            XElt = XDoc.SelectSingleNode("ERRMSG")

            'MsgBox Settings (For Warning Messages)
            Dim StrBtnType, StrDefFocus, StrDefEvent, StrChildMsg As String
            If XElt.SelectNodes("MSGBOXSET").Count > 0 Then
                'Get the MsgBox settings
                FnMsgBoxSettings(XDoc, StrBtnType, StrDefFocus, StrDefEvent)
            Else
                Select Case Action
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "PB", "Z", "AP", "P"   'Field Verification
                        StrBtnType = "ok" : StrDefFocus = "ok" : StrDefEvent = "ok"
                    Case "C", "A", "E"        'Database Validation,Acknowledge
                        If FnIsMsgTypeExist(StrRtnErrMsg, UCase("BRExceptions")) Then
                            StrRtnErrMsg = FnSetTagValue(StrRtnErrMsg, "MSGVALUE", objTdll.FNReadResource("P038", strlang, "MSG"))
                            StrBtnType = "yesno" : StrDefFocus = "yes" : StrDefEvent = "no"
                        Else
                            StrBtnType = "ok" : StrDefFocus = "ok" : StrDefEvent = "ok"
                        End If
                    Case "CN"        'Confirmation
                        If blnHasChildPage Then
                            StrChildMsg = objTdll.FNReadResource("P039", strlang, "MSG")
                            StrBtnType = "yesno" : StrDefFocus = "yes" : StrDefEvent = "yes"
                        Else
                            StrBtnType = "ok" : StrDefFocus = "ok" : StrDefEvent = "ok"
                            ''Do not clear Val Focus
                        End If
                End Select
            End If

            If Action = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "" Then
                'This is to handle the postvalidation error which do not have any msg to show.
                Call FnRetriveFromDs()
            Else
                Dim StrScript As String
                StrScript = "<SCRIPT language='javascript'>" & _
                    "FnDispMsg('" & HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) & "','','','" & StrBtnType & "', 'Alert',true,'" & StrDefFocus & "','" & StrDefEvent & "','" & HttpUtility.JavaScriptStringEncode(StrChildMsg) & "');"
                '--- If Tb action has occured , then set the current tb action state again, becuase in postbackaction the defualt state will be set
                If AfterTbAction And FnIsMsgTypeExist(StrRtnErrMsg, UCase("Process")) Then
                    Dim TbState As String
                    If ViewState("ScrType") <> Nothing Then
                        TbState = ViewState("ScrType")
                    ElseIf blnHasChildPage Then
                        TbState = "Y"
                    Else
                        TbState = "N"
                    End If

                    HdnScrType.Value = Trim(TbState)

                    StrScript = StrScript & "FnAfterTBaction('" & Trim(TbState) & "');"
                ElseIf FnIsMsgTypeExist(StrRtnErrMsg, UCase("Validations")) Then
                    Dim TbState As String
                    '---------- Check button state in ToolBar has to change as per the status  
                    ToolTxt.Value = ViewState("PreTBAction")
                    If ViewState("ScrType") <> Nothing Then
                        TbState = ViewState("ScrType")
                    ElseIf blnHasChildPage Then
                        TbState = "Y"
                    Else
                        TbState = "N"
                    End If
                    HdnScrType.Value = Trim(TbState)

                    StrScript = StrScript & "objTB.Build('" & Trim(TbState) & "');objTB.fnChangeTBBtn('" & Trim(TbState) & "');"
                End If
                StrScript = StrScript & "</SCRIPT>"
                RegisterStartupScript("ErrorMsg", StrScript)
                ViewState("StrRtnErrMsg") = StrRtnErrMsg
            End If

        Catch
            Throw
        End Try

    End Function

    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Try
            Dim XDoc As New XmlDocument
            Dim XElt As XmlElement
            XDoc.LoadXml(XMLStr)
            XElt = XDoc.GetElementsByTagName(TagName).Item(0)
            XElt.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") + value
            FnSetTagValue = XDoc.InnerXml
        Catch
            Throw
        End Try
    End Function

    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Try
            Dim XDoc As New XmlDocument, Nodes As XmlNodeList
            XDoc.LoadXml(Str)
            Nodes = XDoc.GetElementsByTagName(TagName)
            If Nodes.Count > 0 Then
                Return Nodes.Item(0).InnerXml
            Else
                Return ""
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Page Hidden Values Related "

    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        Dim ArrStrTmp(4) As String
        Try
            ArrStrTmp = Split(Value, "|")
            If ArrStrTmp.Length() >= ForMenuOrScreenOrPathOrRights Then
                FnRetPageHdnVal = ArrStrTmp(ForMenuOrScreenOrPathOrRights - 1)
            Else
                Return ""
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

    Private Function FnGetUnAuthorizedId(ByVal MenuId As String, ByVal KeyFields As String)

        Try
            Dim arrStrTemp(2) As String
            Dim StrUnqId As String = Session("UNQID")
            arrStrTemp = objUIFunctions.FnGetUnAuthorizedId(StrUnqId, MenuId, KeyFields)
            Return arrStrTemp

        Catch
            Throw
        End Try
    End Function

End Class
