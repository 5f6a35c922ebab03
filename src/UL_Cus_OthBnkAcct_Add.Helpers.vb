Imports System.Xml
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports OM_CustInfo
Imports DAL_CustInfo
Imports WELNONOFRW.FRW
Imports System.Web.Services

Partial Public Class UL_Cus_OthBnkAcct_Add
    Inherits System.Web.UI.Page

#Region " Global Application - GHU Action"
    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)

        Try
            Dim MenuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            Dim ScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            Dim StrPath As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            Dim StrRights As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            Select Case ToolTxt.Value.Trim
                Case "G"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(ScrId & "CALLED", "G")
                        FnChangeColValues("evOprtnTag", "G")
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName + "?ACR=" & StrRights & "&MID=" & MenuId & "&SCR=" & ScrId & "&MPT=" & StrPath & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" & StrRights & "&MID=" & MenuId & "&SCR=" & ScrId & "&MPT=" & StrPath, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", "G")
                        ProcGetDraftAction()
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                    End If
                Case "H"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(ScrId & "CALLED", "H")
                        FnChangeColValues("evOprtnTag", "H")
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName + "?ACR=" & StrRights & "&MID=" & MenuId & "&SCR=" & ScrId & "&MPT=" & StrPath & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" & StrRights & "&MID=" & MenuId & "&SCR=" & ScrId & "&MPT=" & StrPath, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", "H")
                        ProcGetHistoryAction()
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                    End If
                Case "U"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(ScrId & "CALLED", "U")
                        FnChangeColValues("evOprtnTag", "U")
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName + "?ACR=" & StrRights & "&MID=" & MenuId & "&SCR=" & ScrId & "&MPT=" & StrPath & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" & StrRights & "&MID=" & MenuId & "&SCR=" & ScrId & "&MPT=" & StrPath, False)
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
#End Region

    Private Function FnGetIt()

        Try
            Dim StrTextValue As String = Request.Form("txtGetIt").ToUpper
            Dim HashFinalValues As Collection
            HashFinalValues = New Collection
            HashFinalValues = objUIFunctions.FnGetItCommon(StrTextValue, FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), Session("evUsrId"), Session("evJobRole"))
            If IsNothing(HashFinalValues) = True Then
                SetFocus("txtGetIt")
            Else
                Session("BtnTriggered") = "btnGetIt"
                If HashFinalValues.Item("HasValues") = -1 Then
                    Dim StrTempPage As String = HdnPageQryStrVal.Value
                    HdnPageQryStrVal.Value = HashFinalValues("MnuId") + "|"
                    HdnPageQryStrVal.Value += HashFinalValues("ScreenId") + "|"
                    HdnPageQryStrVal.Value += HashFinalValues("MenuPath") + "|"
                    HdnPageQryStrVal.Value += HashFinalValues("AccessRights")

                    Session.Item(HashFinalValues("ScreenId") & "CALLED") = HashFinalValues("ScrAcronym") + StrSeperator
                    Session.Item(HashFinalValues("ScreenId") & "CALLED") += HashFinalValues("ScrType") + StrSeperator
                    Session.Item(HashFinalValues("ScreenId") & "CALLED") += HashFinalValues("Mode") + StrSeperator
                    Session.Item(HashFinalValues("ScreenId") & "CALLED") += HashFinalValues("KeyFields")

                    Session(HashFinalValues("ScreenId") & "PrntTlBarAXN") = HashFinalValues("Mode")
                    If HashFinalValues("SplitLength") > 1 Then
                        Select Case UCase(HashFinalValues("ScrType"))
                            Case "EV"
                                Session("evScrType") = "EV"
                                RegisterStartupScript("OpenNewWindow", HashFinalValues("PageType"))
                            Case "N"
                                RegisterStartupScript("OpenNewWindow", HashFinalValues("PageType"))
                            Case Else
                                Response.Redirect(HashFinalValues("PageType"), False)
                        End Select
                    Else
                        Response.Redirect(HashFinalValues("PageType"), False)
                    End If
                    HdnPageQryStrVal.Value = StrTempPage

                End If
            End If
        Catch
            Throw
        End Try
    End Function

    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)

        Try
            'Note : The arguments should be of same datatype
            Dim StrValue
            Dim i As Integer
            For i = 0 To UBound(ColnEntVar)
                If ColnEntVar(i).Item("NAME") = ItemName Then
                    StrValue = ColnEntVar(i).Item("INNERTEXT")
                    ColnEntVar(i).Remove("INNERTEXT")
                    If Append Then
                        ColnEntVar(i).Add(StrValue + ItemValue, "INNERTEXT")
                    Else
                        ColnEntVar(i).Add(ItemValue, "INNERTEXT")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Function

    Public Function FnRtnColValue(ByVal ItemName As String) As String

        Try
            Dim StrRtnVal As String = ""
            Dim i, ArrLen As Integer

            If Not IsNothing(ColnEntVar) Then
                ArrLen = UBound(ColnEntVar)
                For i = 0 To ArrLen
                    If ColnEntVar(i).Item("NAME") = ItemName Then
                        StrRtnVal = ColnEntVar(i).Item("INNERTEXT")
                        Exit For
                    End If
                Next
            End If
            Return StrRtnVal
        Catch
            Throw
        End Try
    End Function

#Region " XML Validation and XML tags"
    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean

        Dim ErrorNode As XmlNode
        Dim MsgCount As Integer
        Try
            Dim xdocument As New XmlDocument
            xdocument.XmlResolver = Nothing
            xdocument.LoadXml(StrXML)
            ErrorNode = xdocument.SelectSingleNode("ERRMSG")
            MsgCount = ErrorNode.SelectNodes("*[translate(name(), 'abcdefghijklmnopqrstuvwxyz', 'ABCDEFGHIJKLMNOPQRSTUVWXYZ') = '" & UCase(MsgType) & "']").Count

            If MsgCount > 0 Then
                FnIsMsgTypeExist = True
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnMsgBoxSettings(ByVal XDoc As XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Try
            Dim objNode As XmlElement = XDoc.SelectSingleNode("ERRMSG")("MSGBOXSET")
            StrBtnType = objNode("BTNTYPE").InnerText
            StrDefFocus = objNode("DEFFOCUS").InnerText
            StrDefEvent = objNode("DEFEVENT").InnerText
            objNode = Nothing
        Catch
            Throw
        End Try
    End Function
#End Region

    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)

        Try
            Dim doc As New XmlDocument
            Dim ErrorNode As XmlNode
            Dim ErrMsg As String
            Dim BtnYes As String
            Dim BtnNo As String
            Dim BtnOk As String
            Dim ScrType As String

            doc.XmlResolver = Nothing
            doc.LoadXml(StrRtnErrMsg)
            ErrorNode = doc.SelectSingleNode("ERRMSG")
            If ErrorNode.SelectNodes("MSGBOXSET").Count > 0 Then
                FnMsgBoxSettings(doc, BtnOk, BtnNo, BtnYes)
            Else
                Select Case Action
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "PB", "Z", "CN", "AP"
                        BtnOk = "ok"
                        BtnNo = "ok"
                        BtnYes = "ok"
                    Case "C", "A", "E"

                        Dim blnIsMsgTypeExist As Boolean
                        blnIsMsgTypeExist = FnIsMsgTypeExist(StrRtnErrMsg, UCase("BRExceptions"))
                        If blnIsMsgTypeExist = True Then
                            StrRtnErrMsg = FnSetTagValue(StrRtnErrMsg, "MSGVALUE", " Do You Want to Continue? ")
                            BtnOk = "yesno"
                            BtnNo = "yes"
                            BtnYes = "no"
                        Else
                            BtnOk = "ok"
                            BtnNo = "ok"
                            BtnYes = "ok"
                        End If
                End Select
            End If
            If Action = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "" Then
                FnRetriveFromDs()
            Else

                ErrMsg = "<SCRIPT language='javascript'>FnDispMsg('" + HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) + "','','','" + BtnOk + "', 'Alert',true,'" + BtnNo + "','" + BtnYes + "');"

                If AfterTbAction = True And FnIsMsgTypeExist(StrRtnErrMsg, UCase("Process")) = True Then
                    If ViewState("ScrType") <> Nothing Then
                        ScrType = ViewState("ScrType")
                    ElseIf blnHasChildPage = True Then
                        ScrType = "Y"
                    Else
                        ScrType = "N"
                    End If
                    HdnScrType.Value = Trim(ScrType)
                    ErrMsg = ErrMsg & "FnAfterTBaction('" + Trim(ScrType) + "');"
                ElseIf FnIsMsgTypeExist(StrRtnErrMsg, UCase("Validations")) Then
                    ToolTxt.Value = ViewState("PreTBAction")
                    If ViewState("ScrType") <> Nothing Then
                        ScrType = ViewState("ScrType")
                    ElseIf blnHasChildPage = True Then
                        ScrType = "Y"
                    Else
                        ScrType = "N"
                    End If
                    HdnScrType.Value = Trim(ScrType)
                    ErrMsg = ErrMsg & "objTB.Build('" + Trim(ScrType) + "');objTB.fnChangeTBBtn('" + Trim(ScrType) + "');"
                End If
                ErrMsg = ErrMsg & "</SCRIPT>"
                RegisterStartupScript("ErrorMsg", ErrMsg)
                ViewState("StrRtnErrMsg") = StrRtnErrMsg
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String

        Try
            Dim doc As New XmlDocument
            Dim objnode As XmlElement
            doc.XmlResolver = Nothing
            doc.LoadXml(XMLStr)
            objnode = doc.GetElementsByTagName(TagName).Item(0)
            objnode.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") + value
            Return doc.InnerXml
        Catch
            Throw
        End Try
    End Function

    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String

        Try
            Dim SearchNodeList As System.Xml.XmlNodeList
            Dim doc As New XmlDocument
            doc.XmlResolver = Nothing
            doc.LoadXml(Str)
            SearchNodeList = doc.GetElementsByTagName(TagName)
            If SearchNodeList.Count > 0 Then
                FnGetTagValue = SearchNodeList(0).InnerXml
            Else
                FnGetTagValue = ""
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String

        Try
            Dim SplitedValue(4) As String

            SplitedValue = Split(Value, "|")

            If SplitedValue.Length < ForMenuOrScreenOrPathOrRights Then
                Return ""
            Else
                Return SplitedValue(ForMenuOrScreenOrPathOrRights - 1)
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnGetUnAuthorizedId(ByVal MenuId As String, ByVal KeyFields As String)

        Try
            Dim StrUnAuthorizedId(2) As String
            Dim uniqueid As String = Session("UNQID")
            StrUnAuthorizedId = objUIFunctions.FnGetUnAuthorizedId(uniqueid, MenuId, KeyFields)
            Return StrUnAuthorizedId
        Catch
            Throw
        End Try
    End Function

    Private Function FnInitScrSessions()

        Try
            Dim StrTemp As String
            StrTemp = HdnPageQryStrVal.Value
            If Request.QueryString("MID") <> "" Then
                HdnPageQryStrVal.Value = Request.QueryString("MID") & "|"
            Else
                HdnPageQryStrVal.Value = FnRetPageHdnVal(StrTemp, 1) + "|"
            End If

            If Request.QueryString("SCR") <> "" Then
                HdnPageQryStrVal.Value += Request.QueryString("SCR") & "|"
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(StrTemp, 2) + "|"
            End If

            If Request.QueryString("MPT") <> "" Then
                HdnPageQryStrVal.Value += Request.QueryString("MPT") & "|"
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(StrTemp, 3) + "|"
            End If

            If Request.QueryString("ACR") <> "" Then
                HdnPageQryStrVal.Value += Request.QueryString("ACR")
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(StrTemp, 4)
            End If
            If FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) <> "" Then
                HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            End If
        Catch
            Throw
        End Try
    End Function

End Class
