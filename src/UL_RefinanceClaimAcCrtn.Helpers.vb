Imports System.Xml
Imports System.IO
Imports System.Web
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.FileIO.FileSystem

Partial Public Class UL_RefinanceClaimAcCrtn
    Inherits System.Web.UI.Page

#Region "Global Variables"
#If False Then 'declared with their values in UL_RefinanceClaimAcCrtn.aspx.vb
    Private objUIFunctions As clsUIFunctions        'Object For clsUIFunctions.vb file
    Private StrSeperator As String                  'Seperator used in the screen >> Identical in UI & DLL
    Private StrRtnErrMsg As String                  'String contains Error Message Return From DLL 
    Private objAudTrl As WELNONOFRW.FRW.TTAuditTrail.DAL_AuditTrial    'Object to call Audit 
    Private ColnEntVar() As Collection              'Collection Variable  Entity for Main Screen
    Private IsChildPage As Boolean                  'Flag to check whether its a Child Screen or Not
    Private blnHasChildPage As Boolean              'Status whether child page is present or not
    Private StrAddPageName As String                'Add/Sub Screen URL
#End If
#End Region

#If False Then 'declared with their values in UL_RefinanceClaimAcCrtn.aspx.vb
    Protected WithEvents btnGetIt As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents HdnPageQryStrVal As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnScrType As Global.System.Web.UI.HtmlControls.HtmlInputHidden
#End If

#Region "Form Functions"
    'Function to set All Toolbar(GHU) Actions
    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            Dim StrModHdnVal, StrPgMnuId, StrScrId, StrPgMpt, StrAcsRts As String

            StrModHdnVal = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            StrPgMpt = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            StrAcsRts = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            If ToolTxt.Value.Trim = "G" Then
                If Not blnFrmShowMsg Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                End If

                If FnRtnColValue("evOprtnTag") = "V" Then
                    'Modify the session variable so that screen can be opened in edit mode
                    Session.Add(StrScrId & "CALLED", "G")

                    Call FnChangeColValues("evOprtnTag", "G")
                    Call AsgnEntColintoStorage()
                    Call AsgnDsfldsintoSession()       'Goes To The Temporary DataStorage And Back To Session With Child Page Value Assigned If The Page Has Child

                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcsRts & "&MID=" & StrModHdnVal & "&SCR=" & StrScrId & "&MPT=" & StrPgMpt & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcsRts & "&MID=" & StrModHdnVal & "&SCR=" & StrScrId & "&MPT=" & StrPgMpt, False)
                    End If

                Else           'Continue same Action Here Only
                    Call FnChangeColValues("evOprtnTag", "G")
                    Call ProcGetDraftAction()
                    Call AsgnEntColintoStorage()
                    Call AsgnDsfldsintoSession()       'Goes To The Temporary DataStorage And Back To Session With Child Page Value Assigned If The Page Has Child
                End If

            ElseIf ToolTxt.Value.Trim = "H" Then
                If Not blnFrmShowMsg Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                End If

                If FnRtnColValue("evOprtnTag") = "V" Then
                    'Modify the session variable so that screen can be opened in edit mode
                    Session.Add(StrScrId & "CALLED", "H")

                    Call FnChangeColValues("evOprtnTag", "H")
                    Call AsgnEntColintoStorage()
                    Call AsgnDsfldsintoSession()       'Goes To The Temporary DataStorage And Back To Session With Child Page Value Assigned If The Page Has Child

                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcsRts & "&MID=" & StrModHdnVal & "&SCR=" & StrScrId & "&MPT=" & StrPgMpt & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcsRts & "&MID=" & StrModHdnVal & "&SCR=" & StrScrId & "&MPT=" & StrPgMpt, False)
                    End If

                Else           'Continue same Action Here Only
                    Call FnChangeColValues("evOprtnTag", "H")
                    Call ProcGetHistoryAction()
                    Call AsgnEntColintoStorage()
                    Call AsgnDsfldsintoSession()       'Goes To The Temporary DataStorage And Back To Session With Child Page Value Assigned If The Page Has Child
                End If

            ElseIf ToolTxt.Value.Trim = "U" Then
                If Not blnFrmShowMsg Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                End If

                If FnRtnColValue("evOprtnTag") = "V" Then
                    'Modify the session variable so that screen can be opened in edit mode
                    Session.Add(StrScrId & "CALLED", "U")

                    Call FnChangeColValues("evOprtnTag", "U")
                    Call AsgnEntColintoStorage()
                    Call AsgnDsfldsintoSession()       'Goes To The Temporary DataStorage And Back To Session With Child Page Value Assigned If The Page Has Child

                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcsRts & "&MID=" & StrModHdnVal & "&SCR=" & StrScrId & "&MPT=" & StrPgMpt & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcsRts & "&MID=" & StrModHdnVal & "&SCR=" & StrScrId & "&MPT=" & StrPgMpt, False)
                    End If

                Else           'Continue same Action Here Only
                    Call FnChangeColValues("evOprtnTag", "U")
                    Call ProcGetUnauthorised()
                    Call AsgnEntColintoStorage()
                    Call AsgnDsfldsintoSession()       'Goes To The Temporary DataStorage And Back To Session With Child Page Value Assigned If The Page Has Child
                End If

            End If

        Catch ex As Exception
            Throw
        End Try
    End Function

    'Function called GetIt button Clicked
    Private Function FnGetIt()
        Try
            Dim GetItText As String = Request.Form("txtGetIt").ToUpper
            Dim ReturnCollection As New Collection
            ReturnCollection = objUIFunctions.FnGetItCommon(GetItText, FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), Session("evUsrId"), Session("evJobRole"))

            If IsNothing(ReturnCollection) Then
                SetFocus("txtGetIt")
                Exit Function
            End If

            Session("BtnTriggered") = "btnGetIt"
            If ReturnCollection("HasValues") = -1 Then

                Dim strHdnValue As String = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = ReturnCollection("MnuId") + "|"
                HdnPageQryStrVal.Value += ReturnCollection("ScreenId") + "|"
                HdnPageQryStrVal.Value += ReturnCollection("MenuPath") + "|"
                HdnPageQryStrVal.Value += ReturnCollection("AccessRights")

                Session.Item(ReturnCollection("ScreenId") & "CALLED") = ReturnCollection("ScrAcronym") + StrSeperator
                Session.Item(ReturnCollection("ScreenId") & "CALLED") += ReturnCollection("ScrType") + StrSeperator
                Session.Item(ReturnCollection("ScreenId") & "CALLED") += ReturnCollection("Mode") + StrSeperator
                Session.Item(ReturnCollection("ScreenId") & "CALLED") += ReturnCollection("KeyFields")

                Session.Item(ReturnCollection("ScreenId") & "PrntTlBarAXN") = ReturnCollection("Mode")

                If ReturnCollection("SplitLength") > 1 Then
                    Select Case UCase(ReturnCollection("ScrType"))
                        Case "EV"
                            Session("evScrType") = "EV"
                            RegisterStartupScript("OpenNewWindow", CStr(ReturnCollection("PageType")))
                        Case "N"
                            RegisterStartupScript("OpenNewWindow", CStr(ReturnCollection("PageType")))
                        Case Else
                            Response.Redirect(ReturnCollection("PageType"), False)
                    End Select
                Else
                    Response.Redirect(ReturnCollection("PageType"), False)
                End If

                HdnPageQryStrVal.Value = strHdnValue

            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    'Function is used to Change any value from the Collection ColnEntVar.
    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Try
            Dim k As Integer
            Dim p As Object
            For k = 0 To UBound(ColnEntVar)
                If ColnEntVar(k).Item("NAME") = ItemName Then
                    p = ColnEntVar(k).Item("INNERTEXT")
                    ColnEntVar(k).Remove("INNERTEXT")
                    If Append Then
                        ColnEntVar(k).Add(p + ItemValue, "INNERTEXT")
                    Else
                        ColnEntVar(k).Add(ItemValue, "INNERTEXT")
                    End If
                End If
            Next
        Catch ex As Exception
            Throw
        End Try
    End Function

    'To Return the Value of the given item from the Collection
    Public Function FnRtnColValue(ByVal ItemName As String) As String
        Try
            FnRtnColValue = ""
            If Not IsNothing(ColnEntVar) Then
                Dim k As Integer
                For k = 0 To UBound(ColnEntVar)
                    If ColnEntVar(k).Item("NAME") = ItemName Then
                        FnRtnColValue = ColnEntVar(k).Item("INNERTEXT")
                        Exit Function
                    End If
                Next
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Dim xmlDoc As XmlDocument
        Dim xmlNode As XmlNode
        Dim NodeCnt As Integer
        Try
            xmlDoc = New XmlDocument
            xmlDoc.XmlResolver = Nothing
            xmlDoc.LoadXml(StrXML)
            xmlNode = xmlDoc.SelectSingleNode("ERRMSG")

            NodeCnt = xmlNode.SelectNodes("*[translate(name(), 'abcdefghijklmnopqrstuvwxyz', 'ABCDEFGHIJKLMNOPQRSTUVWXYZ') = '" & UCase(MsgType) & "']").Count
            If NodeCnt > 0 Then
                FnIsMsgTypeExist = True
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Function FnMsgBoxSettings(ByVal XDoc As XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Dim ObjXNode As XmlElement

        Try
            'Get the Message Box Settings
            ObjXNode = XDoc.SelectSingleNode("ERRMSG")("MSGBOXSET")
            StrBtnType = ObjXNode("BTNTYPE").InnerText()
            StrDefFocus = ObjXNode("DEFFOCUS").InnerText()
            StrDefEvent = ObjXNode("DEFEVENT").InnerText()
            ObjXNode = Nothing

        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)

        Dim xmlDoc As XmlDocument
        Dim xmlNode As XmlNode
        Dim StrScript As String

        Dim StrBtnType, StrDefFocus, StrDefEvent, StrScrType As String
        Try
            xmlDoc = New XmlDocument
            xmlDoc.XmlResolver = Nothing
            xmlDoc.LoadXml(StrRtnErrMsg)
            xmlNode = xmlDoc.SelectSingleNode("ERRMSG")

            If xmlNode.SelectNodes("MSGBOXSET").Count > 0 Then
                'any no of buttons and user defined according to it
                'Get the Message Box Settings
                FnMsgBoxSettings(xmlDoc, StrBtnType, StrDefFocus, StrDefEvent)
            Else
                Select Case Action
                    Case "F", "V", "D" 'No need to show message for these actions
                    Case "N", "M", "R", "H", "G", "U", "PB", "Z", "CN", "AP"
                        'No need to check any error msgs since delete confirm being passed
                        StrBtnType = "ok"
                        StrDefFocus = "ok"
                        StrDefEvent = "ok"
                    Case "C", "A", "E"
                        If FnIsMsgTypeExist(StrRtnErrMsg, UCase("BRExceptions")) Then
                            StrRtnErrMsg = FnSetTagValue(StrRtnErrMsg, "MSGVALUE", " Do You Want to Continue? ")
                            StrBtnType = "yesno"
                            StrDefFocus = "yes"
                            StrDefEvent = "no"
                        Else
                            StrBtnType = "ok"
                            StrDefFocus = "ok"
                            StrDefEvent = "ok"
                        End If
                End Select
            End If

            If Action = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "" Then
                'No need to show any message to the user
                FnRetriveFromDs()
            Else

                StrScript = "<SCRIPT language='javascript'>FnDispMsg('" & HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) & "','','','" & StrBtnType & "', 'Alert',true,'" & StrDefFocus & "','" & StrDefEvent & "');"
                If AfterTbAction And FnIsMsgTypeExist(StrRtnErrMsg, UCase("Process")) Then
                    If ViewState("ScrType") <> Nothing Then
                        StrScrType = ViewState("ScrType")
                    ElseIf blnHasChildPage Then
                        StrScrType = "Y"
                    Else
                        'No sub child Screen and It can be kept here
                        StrScrType = "N"
                    End If

                    HdnScrType.Value = Trim(StrScrType)
                    StrScript &= "FnAfterTBaction('" & Trim(StrScrType) & "');"
                ElseIf FnIsMsgTypeExist(StrRtnErrMsg, UCase("Validations")) Then
                    ToolTxt.Value = ViewState("PreTBAction")
                    If ViewState("ScrType") <> Nothing Then
                        StrScrType = ViewState("ScrType")
                    ElseIf blnHasChildPage Then
                        StrScrType = "Y"
                    Else
                        StrScrType = "N"
                    End If

                    HdnScrType.Value = Trim(StrScrType)
                    StrScript &= "objTB.Build('" & Trim(StrScrType) & "');"
                    StrScript &= "objTB.fnChangeTBBtn('" & Trim(StrScrType) & "');"
                End If
                StrScript &= "</SCRIPT>"
                Call RegisterStartupScript("ErrorMsg", StrScript)
                Me.ViewState("StrRtnErrMsg") = StrRtnErrMsg
            End If
        Catch ex As Exception
            Throw
        End Try

    End Function

    'Function used to Set/Replace any Tag's Value in the Given Xml String
    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Dim xmlDoc As XmlDocument
        Dim irNode As XmlElement
        Try
            xmlDoc = New XmlDocument
            xmlDoc.XmlResolver = Nothing

            xmlDoc.LoadXml(XMLStr)

            irNode = CType(xmlDoc.GetElementsByTagName(TagName).Item(0), XmlElement)
            irNode.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") + value

            Return xmlDoc.InnerXml
        Catch ex As Exception
            Throw
        End Try
    End Function

    'Function To Get The TagValue From The XML
    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Dim xmlnldMsg As XmlNodeList
        Dim xmlDoc As XmlDocument

        Try
            'Intialise XML DataIsland
            xmlDoc = New XmlDocument
            xmlDoc.XmlResolver = Nothing

            'Load Return Xml From VB.Net DLL
            xmlDoc.LoadXml(Str)

            'Get All The Message Return From The VB.net DLL
            xmlnldMsg = xmlDoc.GetElementsByTagName(TagName)
            If xmlnldMsg.Count > 0 Then
                FnGetTagValue = xmlnldMsg(0).InnerXml()
            Else
                FnGetTagValue = ""
            End If

            'Error Handling
        Catch ex As Exception
            Throw
        End Try

    End Function

    'Function used to Return the Value of the Given Menuid or Screenid or MenuPath or AccessRights from The Hidden Page Query String Variable
    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        Dim strPQrystr(4) As String         'Page Query String Array
        Try
            strPQrystr = Split(Value, "|")

            'Check The Array Elements And Return The Appropriate Value
            If strPQrystr.Length >= ForMenuOrScreenOrPathOrRights Then
                FnRetPageHdnVal = strPQrystr(ForMenuOrScreenOrPathOrRights - 1)
            Else
                FnRetPageHdnVal = ""
            End If

            'Error Handling
        Catch ex As Exception
            Throw
        End Try
    End Function

    'Function Used to Return the Unauthorised Id details
    Private Function FnGetUnAuthorizedId(ByVal MenuId As String, ByVal KeyFields As String)
        Try
            Dim ReturnCollection(2) As String
            ReturnCollection = objUIFunctions.FnGetUnAuthorizedId(Session("UNQID"), MenuId, KeyFields)
            Return ReturnCollection
        Catch ex As Exception
            Throw
        End Try
    End Function

    'Function Used To Update The Screen Level Page Data
    Private Function FnInitScrSessions()
        Try
            'IMP NOTE: VERY IMPORTANT: QUERY STRING NAME SHOULD BE IN ORDER...M->S->P->A
            Dim StrHndPageQryStrVal As String = HdnPageQryStrVal.Value

            If Request.QueryString("MID") <> "" Then
                HdnPageQryStrVal.Value = Request.QueryString("MID") + "|"
            Else
                HdnPageQryStrVal.Value = FnRetPageHdnVal(StrHndPageQryStrVal, 1) + "|"
            End If
            If Request.QueryString("SCR") <> "" Then
                HdnPageQryStrVal.Value += Request.QueryString("SCR") + "|"
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(StrHndPageQryStrVal, 2) + "|"
            End If
            If Request.QueryString("MPT") <> "" Then
                HdnPageQryStrVal.Value += Request.QueryString("MPT") + "|"
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(StrHndPageQryStrVal, 3) + "|"
            End If
            If Request.QueryString("ACR") <> "" Then
                HdnPageQryStrVal.Value += Request.QueryString("ACR")
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(StrHndPageQryStrVal, 4)
            End If
            If FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) <> "" Then
                HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            End If

        Catch ex As Exception
            Throw
        End Try
    End Function

#End Region

End Class
