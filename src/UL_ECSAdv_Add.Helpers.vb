Imports System.Data.SqlClient
Imports System.Diagnostics
Imports System.Web.UI
Imports System.Xml
Imports System.Web
Imports System.Web.UI.WebControls
Imports System.Web.HttpServerUtility
Imports TableOperations 'Namespace for Table Operations in FRW

Partial Public Class UL_ECSAdv_Add
    Inherits System.Web.UI.Page

#Region "GHU"

    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            Dim StrlvScreenName As String
            Dim StrlvMenuId As String
            Dim StrlvMenupath As String
            Dim StrlvScrAccRights As String

            StrlvMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)

            StrlvScreenName = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            StrlvMenupath = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)

            StrlvScrAccRights = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            Select Case ToolTxt.Value.Trim
                Case "G"

                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrlvScreenName & "CALLED", "G")
                        FnChangeColValues("evOprtnTag", "G")
                        AsgnEntColintoStorage() 'Following Addpage event, the Local Storage variable should be updated
                        AsgnDsfldsintoSession() '... and so also the Arraylist that stores the DsDataset fields

                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrlvScrAccRights & "&MID=" & StrlvMenuId & "&SCR=" & StrlvScreenName & "&MPT=" & StrlvMenupath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrlvScrAccRights & "&MID=" & StrlvMenuId & "&SCR=" & StrlvScreenName & "&MPT=" & StrlvMenupath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", "G")
                        ProcGetDraftAction()
                        AsgnEntColintoStorage() 'Following Addpage event, the Local Storage variable should be updated
                        AsgnDsfldsintoSession() '... and so also the Arraylist that stores the DsDataset fields
                    End If

                Case "H"


                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrlvScreenName & "CALLED", "H")
                        FnChangeColValues("evOprtnTag", "H")
                        AsgnEntColintoStorage() 'Following Addpage event, the Local Storage variable should be updated
                        AsgnDsfldsintoSession() '... and so also the Arraylist that stores the DsDataset fields

                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrlvScrAccRights & "&MID=" & StrlvMenuId & "&SCR=" & StrlvScreenName & "&MPT=" & StrlvMenupath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrlvScrAccRights & "&MID=" & StrlvMenuId & "&SCR=" & StrlvScreenName & "&MPT=" & StrlvMenupath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", "H")
                        ProcGetHistoryAction()
                        AsgnEntColintoStorage() 'Following Addpage event, the Local Storage variable should be updated
                        AsgnDsfldsintoSession() '... and so also the Arraylist that stores the DsDataset fields
                    End If

                Case "U"

                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrlvScreenName & "CALLED", "U")
                        FnChangeColValues("evOprtnTag", "U")
                        AsgnEntColintoStorage() 'Following Addpage event, the Local Storage variable should be updated
                        AsgnDsfldsintoSession() '... and so also the Arraylist that stores the DsDataset fields

                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrlvScrAccRights & "&MID=" & StrlvMenuId & "&SCR=" & StrlvScreenName & "&MPT=" & StrlvMenupath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrlvScrAccRights & "&MID=" & StrlvMenuId & "&SCR=" & StrlvScreenName & "&MPT=" & StrlvMenupath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", "U")
                        ProcGetUnauthorised()
                        AsgnEntColintoStorage() 'Following Addpage event, the Local Storage variable should be updated
                        AsgnDsfldsintoSession() '... and so also the Arraylist that stores the DsDataset fields
                    End If

            End Select

        Catch
            Throw
        End Try

    End Function

#End Region

#Region "Pre-Defined Functions - Not yet Changed"

    Private Function FnGetIt()

        Try
            Dim strItemID As String = Request.Form("txtGetIt").ToUpper
            Dim ColGetIt As Collection

            ColGetIt = New Collection
            ColGetIt = objUIFunctions.FnGetItCommon(strItemID, FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), Session("evUsrId"), Session("evJobRole"))

            If IsNothing(ColGetIt) Then
                SetFocus("txtGetIt") : Exit Function
            End If

            Session("BtnTriggered") = "btnGetIt"

            If ColGetIt("HasValues") = -1 Then
                Dim StrMnuHdnValBck As String = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = ColGetIt("MnuId") + "|"
                HdnPageQryStrVal.Value += ColGetIt("ScreenId") + "|"
                HdnPageQryStrVal.Value += ColGetIt("MenuPath") + "|"
                HdnPageQryStrVal.Value += ColGetIt("AccessRights")
                'SInce we are calling directly by set control function so save the acronym 
                'in the session and then use during shifting controls

                Session(ColGetIt("ScreenId") & "CALLED") = ColGetIt("ScrAcronym") + StrSeperator
                Session(ColGetIt("ScreenId") & "CALLED") += ColGetIt("ScrType") + StrSeperator
                Session(ColGetIt("ScreenId") & "CALLED") += ColGetIt("Mode") + StrSeperator
                Session(ColGetIt("ScreenId") & "CALLED") += ColGetIt("KeyFields")
                Session(ColGetIt("ScreenId") & "PrntTlBarAXN") = ColGetIt("Mode")

                If ColGetIt("SplitLength") > 1 Then

                    Select Case UCase(ColGetIt("ScrType"))
                        Case "EV"
                            Session("evScrType") = "EV"
                            RegisterStartupScript("OpenNewWindow", ColGetIt("PageType"))
                        Case "N"
                            RegisterStartupScript("OpenNewWindow", ColGetIt("PageType"))
                        Case Else
                            Response.Redirect(ColGetIt("PageType"), False)
                    End Select
                Else
                    Response.Redirect(ColGetIt("PageType"), False)
                End If
                HdnPageQryStrVal.Value = StrMnuHdnValBck
            End If
        Catch
            Throw
        End Try
    End Function

    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Try
            Dim StrOldVal As Object
            For intCnt As Integer = 0 To UBound(ColnEntVar)
                If ColnEntVar(intCnt)("NAME") = ItemName Then
                    StrOldVal = ColnEntVar(intCnt)("INNERTEXT")
                    ColnEntVar(intCnt).Remove("INNERTEXT")
                    If Append = True Then
                        ColnEntVar(intCnt).Add(StrOldVal + (ItemValue), "INNERTEXT")
                    Else
                        ColnEntVar(intCnt).Add(ItemValue, "INNERTEXT")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Function

    Public Function FnRtnColValue(ByVal ItemName As String) As String
        Try
            FnRtnColValue = ""
            If IsNothing(ColnEntVar) = False Then
                Dim intUBound As Integer = UBound(ColnEntVar)
                For intCnt As Integer = 0 To intUBound
                    If ColnEntVar(intCnt)("NAME") = ItemName Then
                        Return ColnEntVar(intCnt)("INNERTEXT")
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Try
            Dim Xdoc As New XmlDocument
            Xdoc.LoadXml(StrXML)
            Dim objRoot As XmlNode
            objRoot = Xdoc.SelectSingleNode("ERRMSG")

            Dim ICnt As Integer = objRoot.SelectNodes("*[translate(name(), 'abcdefghijklmnopqrstuvwxyz', 'ABCDEFGHIJKLMNOPQRSTUVWXYZ') = '" & UCase(MsgType) & "']").Count
            If ICnt > 0 Then
                FnIsMsgTypeExist = True
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnMsgBoxSettings(ByVal XDoc As XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Try
            Dim objRoot As XmlElement
            objRoot = XDoc.SelectSingleNode("ERRMSG")
            objRoot = objRoot.Item("MSGBOXSET")
            StrBtnType = objRoot.Item("BTNTYPE").InnerText
            StrDefFocus = objRoot.Item("DEFFOCUS").InnerText
            StrDefEvent = objRoot.Item("DEFEVENT").InnerText
            objRoot = Nothing
        Catch
            Throw
        End Try
    End Function

    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        Try
            Dim Xdoc As New XmlDocument
            Xdoc.LoadXml(StrRtnErrMsg)

            Dim objRoot As XmlNode
            objRoot = Xdoc.SelectSingleNode("ERRMSG")
            Dim strActn As String
            Dim StrChildMsg As String
            Dim StrBtnType As String
            Dim StrDefFocus As String
            Dim StrDefEvent As String

            If objRoot.SelectNodes("MSGBOXSET").Count > 0 Then
                FnMsgBoxSettings(Xdoc, StrBtnType, StrDefFocus, StrDefEvent)
            Else
                Select Case Action
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "PB", "Z", "AP", "P"
                        StrBtnType = "ok" : StrDefFocus = "ok" : StrDefEvent = "ok"

                    Case "C", "A", "E"

                        If FnIsMsgTypeExist(StrRtnErrMsg, UCase("BRExceptions")) = True Then

                            StrRtnErrMsg = FnSetTagValue(StrRtnErrMsg, "MSGVALUE", objTdll.FNReadResource("P038", strlang, "MSG"))

                            StrBtnType = "yesno" : StrDefFocus = "yes" : StrDefEvent = "no"
                        Else
                            StrBtnType = "ok" : StrDefFocus = "ok" : StrDefEvent = "ok"
                        End If

                    Case "CN"
                        If blnHasChildPage = True Then
                            StrChildMsg = objTdll.FNReadResource("P039", strlang, "MSG")
                            StrBtnType = "yesno" : StrDefFocus = "yes" : StrDefEvent = "yes"
                        Else
                            StrBtnType = "ok" : StrDefFocus = "ok" : StrDefEvent = "ok"
                        End If

                End Select
            End If

            If Action = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "" Then
                FnRetriveFromDs()
            Else
                Dim StrScr As String
                StrScr = "<SCRIPT language='javascript'>" _
                      & "FnDispMsg('" & HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) & "','','','" & StrBtnType & "', 'Alert',true,'" & StrDefFocus & "','" & StrDefEvent & "','" & HttpUtility.JavaScriptStringEncode(StrChildMsg) & "');"
                If AfterTbAction = True And FnIsMsgTypeExist(StrRtnErrMsg, UCase("Process")) = True Then
                    If ViewState("ScrType") <> Nothing Then
                        strActn = ViewState("ScrType")
                    Else
                        If blnHasChildPage Then
                            strActn = "Y"
                        Else
                            strActn = "N"
                        End If
                    End If
                    HdnScrType.Value = Trim(strActn)


                    StrScr = StrScr & "FnAfterTBaction('" & Trim(strActn) & "');"
                Else
                    If FnIsMsgTypeExist(StrRtnErrMsg, UCase("Validations")) = True Then
                        ToolTxt.Value = ViewState("PreTBAction")
                        If ViewState("ScrType") <> Nothing Then
                            strActn = ViewState("ScrType")
                        Else
                            If blnHasChildPage Then
                                strActn = "Y"
                            Else
                                strActn = "N"
                            End If
                        End If
                        HdnScrType.Value = Trim(strActn)


                        StrScr = StrScr & "objTB.Build('" & Trim(strActn) & "');" & _
                        "objTB.fnChangeTBBtn('" & Trim(strActn) & "');"
                    End If
                End If
                StrScr = StrScr & "</SCRIPT>"

                RegisterStartupScript("ErrorMsg", StrScr)
                ViewState("StrRtnErrMsg") = StrRtnErrMsg
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Try
            Dim Xdoc As XmlDocument = New XmlDocument
            Xdoc.LoadXml(XMLStr)
            Dim objNode As XmlElement
            objNode = Xdoc.GetElementsByTagName(TagName).Item(0)
            objNode.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") + value
            Return Xdoc.InnerXml
        Catch
            Throw
        End Try
    End Function

    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Try
            Dim str2 As String = ""

            Dim Xdoc As XmlDocument = New XmlDocument
            Xdoc.LoadXml(Str)

            Dim Elements As XmlNodeList = Xdoc.GetElementsByTagName(TagName)
            If Elements.Count > 0 Then
                str2 = Elements(0).InnerXml
            End If
            Return str2
        Catch
            Throw
        End Try
    End Function

    Private Function FnRetPageHdnVal(ByVal [Value] As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        Try
            Dim StrlvSplit(4) As String
            StrlvSplit = Split(Value, "|")

            If StrlvSplit.Length < ForMenuOrScreenOrPathOrRights Then
                Return ""
            End If

            Return StrlvSplit(ForMenuOrScreenOrPathOrRights - 1)
        Catch
            Throw
        End Try
    End Function

    Private Function FnGetUnAuthorizedId(ByVal MenuId As String, ByVal KeyFields As String)
        Try
            Dim StrRtnVal(2) As String
            StrRtnVal = objUIFunctions.FnGetUnAuthorizedId(Session("UNQID"), MenuId, KeyFields)
            Return StrRtnVal
        Catch
            Throw
        End Try
    End Function

#End Region

End Class
