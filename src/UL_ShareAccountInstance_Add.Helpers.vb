#Region " Imports "
Imports CustInfo.clsUIFunctions
Imports System.Xml
#End Region

Partial Public Class UL_ShareAccountInstance_Add
    Inherits System.Web.UI.Page

#Region " Page Level Defination "
#End Region

#Region "Database Constions"
#End Region

#Region "Variables Related to Page Level"

#End Region

#Region " Page Controls "
#End Region

#Region " Private Sub/Function used for page related functionalities "

    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            Dim CurMenuID, CurFormID, CurAccRights, crntpath As String

            CurMenuID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            CurFormID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            crntpath = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            CurAccRights = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            ' The branch is chosen from ToolTxt.Value, not from Action. Any value other than G, H
            ' or U does nothing.
            Select Case ToolTxt.Value.Trim
                Case "G"
                    'Called "FnGHUToolBarAction" Function from page_load.
                    'Now checking "blnFrmShowMsg" varible, if FnGHUToolBarAction is called from Page Load then value of this
                    'variable will be "FALSE" and we don't want to track (insert record on audit table) .
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    End If
                    ' In view mode the action is not run here. The action letter and new tag are
                    ' saved to session, and the page redirects to StrAddPageName with the same
                    ' four navigation values. In any other mode the action runs in place.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(CurFormID & "CALLED", "G")
                        ' The tag is changed before AsgnEntColintoStorage and
                        ' AsgnDsfldsintoSession so they see the new value.
                        FnChangeColValues("evOprtnTag", "G")
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            ' Redirect with False does not end the request, so execution continues
                            ' to the end of this function. CHILD=YES is added only for child
                            ' pages.
                            Response.Redirect(StrAddPageName & "?ACR=" & CurAccRights & "&MID=" & CurMenuID & "&SCR=" & CurFormID & "&MPT=" & crntpath & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & CurAccRights & "&MID=" & CurMenuID & "&SCR=" & CurFormID & "&MPT=" & crntpath, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", "G")
                        ProcGetDraftAction()
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                    End If
                Case "H"
                    'Called "FnGHUToolBarAction" Function from page_load.
                    'Now checking "blnFrmShowMsg" varible, if FnGHUToolBarAction is called from Page Load then value of this
                    'variable will be "FALSE" and we don't want to track (insert record on audit table) .
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(CurFormID & "CALLED", "H")   'Storing General Session for reverse Tabskipping and menu navigation.
                        FnChangeColValues("evOprtnTag", "H")
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & CurAccRights & "&MID=" & CurMenuID & "&SCR=" & CurFormID & "&MPT=" & crntpath & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & CurAccRights & "&MID=" & CurMenuID & "&SCR=" & CurFormID & "&MPT=" & crntpath, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", "H")
                        ProcGetHistoryAction()
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                    End If
                Case "U"
                    'Called "FnGHUToolBarAction" Function from page_load.
                    'Now checking "blnFrmShowMsg" varible, if FnGHUToolBarAction is called from Page Load then value of this
                    'variable will be "FALSE" and we don't want to track (insert record on audit table) .
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(CurFormID & "CALLED", "U")
                        FnChangeColValues("evOprtnTag", "U")
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & CurAccRights & "&MID=" & CurMenuID & "&SCR=" & CurFormID & "&MPT=" & crntpath & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & CurAccRights & "&MID=" & CurMenuID & "&SCR=" & CurFormID & "&MPT=" & crntpath, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", "U")
                        ProcGetUnauthorised()
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                    End If

            End Select

        Catch e As Exception
            Throw
        End Try
    End Function

    Private Function FnGetIt()
        Try
            ' A post without a txtGetIt field makes ToUpper throw.
            Dim StrTxtGetIt As String = Request.Form("txtGetIt").ToUpper       'Get values from Getit Text box and Converting to UpperCase 
            Dim ResultCollection As Collection = New Collection 'Create Collobj object to collect the values from DB
            Dim strHdnValue As String

            ResultCollection = objUIFunctions.FnGetItCommon(StrTxtGetIt, FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), Session("evUsrId"), Session("evJobRole"))
            ' A Nothing result means the code did not resolve, so focus returns to the box and no
            ' session key is set.
            If IsNothing(ResultCollection) Then : SetFocus("txtGetIt") : Exit Function : End If
            Session("BtnTriggered") = "btnGetIt"

            ' -1 is True as an integer, so this branch runs only when a target screen was
            ' resolved.
            If ResultCollection("HasValues") = -1 Then
                ' The hidden field holds the target screen's values only while its session keys
                ' are written and the redirect or script is queued. It is restored at the end,
                ' because a Redirect with False lets the page keep running.
                strHdnValue = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = ResultCollection("MnuId") + "|"
                HdnPageQryStrVal.Value += ResultCollection("ScreenId") + "|"
                HdnPageQryStrVal.Value += ResultCollection("MenuPath") + "|"
                HdnPageQryStrVal.Value += ResultCollection("AccessRights")
                ' The target screen's CALLED entry joins acronym, screen type, mode and key fields
                ' with StrSeperator, in that order.
                Session.Item(ResultCollection("ScreenId") & "CALLED") = ResultCollection("ScrAcronym") + StrSeperator
                Session.Item(ResultCollection("ScreenId") & "CALLED") += ResultCollection("ScrType") + StrSeperator
                Session.Item(ResultCollection("ScreenId") & "CALLED") += ResultCollection("Mode") + StrSeperator
                Session.Item(ResultCollection("ScreenId") & "CALLED") += ResultCollection("KeyFields")
                Session.Item(ResultCollection("ScreenId") & "PrntTlBarAXN") = ResultCollection("Mode")
                If ResultCollection("SplitLength") > 1 Then
                    ' With more than one split part, EV and N screens open in a new window through
                    ' startup script and this page stays. Only EV sets evScrType. Any other type
                    ' replaces this page.
                    Select Case UCase(ResultCollection("ScrType"))
                        Case "EV"
                            Session("evScrType") = "EV"
                            RegisterStartupScript("OpenNewWindow", ResultCollection("PageType"))
                        Case "N"
                            RegisterStartupScript("OpenNewWindow", ResultCollection("PageType"))
                        Case Else
                            Response.Redirect(ResultCollection("PageType"), False)
                    End Select

                Else
                    Response.Redirect(ResultCollection("PageType"), False)
                End If
                HdnPageQryStrVal.Value = strHdnValue

            End If
        Catch
            Throw
        End Try
    End Function

#Region " Control Collection Related Functions "

    '-------------------------------------------------------------------------------------
    'To Change/Replace Collection Column Values of Current Page.
    '-------------------------------------------------------------------------------------
    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Try
            Dim LoopVar, UpperBound As Integer
            Dim InnerValue As Object
            ' ColnEntVar must be set. UBound of Nothing throws, whereas FnRtnColValue returns ""
            ' in that case.
            UpperBound = UBound(ColnEntVar)
            For LoopVar = 0 To UpperBound
                'Changing Collobj Original Node Value if Found in The Current Collobj
                If ColnEntVar(LoopVar).Item("NAME") = ItemName Then
                    InnerValue = ColnEntVar(LoopVar).Item("INNERTEXT")
                    ' A Collection item cannot be overwritten, so INNERTEXT is removed and
                    ' re-added under the same key. An entry without NAME or INNERTEXT throws here.
                    ColnEntVar(LoopVar).Remove("INNERTEXT")
                    If Append Then
                        ColnEntVar(LoopVar).Add(InnerValue + ItemValue, "INNERTEXT")
                    Else
                        ColnEntVar(LoopVar).Add(ItemValue, "INNERTEXT")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Function

    '-------------------------------------------------------------------------------------
    'To Return Collection Column XML tag Values of Current Page.
    '-------------------------------------------------------------------------------------
    Public Function FnRtnColValue(ByVal ItemName As String) As String
        Try
            FnRtnColValue = ""
            If Not IsNothing(ColnEntVar) Then
                Dim UpperBound, LoopVar As Integer
                UpperBound = UBound(ColnEntVar)
                For LoopVar = 0 To UpperBound
                    'Returning Collobj Original Node Value if Found in The Current Collobj
                    If ColnEntVar(LoopVar).Item("NAME") = ItemName Then
                        FnRtnColValue = ColnEntVar(LoopVar)("INNERTEXT")
                        Exit For
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function

#End Region

#Region " XML Related Utility Functions "

    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Try
            Dim XDoc As XmlDocument = New XmlDocument
            XDoc.LoadXml(StrXML)
            Dim xRoot, xMsgType As XmlNode
            ' The root must be ERRMSG. Without it xRoot is Nothing and the next call throws. When
            ' no node matches, the function returns False.
            xRoot = XDoc.SelectSingleNode("ERRMSG")
            Dim NodeCount As Integer
            NodeCount = xRoot.SelectNodes("*[translate(name(), 'abcdefghijklmnopqrstuvwxyz', 'ABCDEFGHIJKLMNOPQRSTUVWXYZ') = '" & UCase(MsgType) & "']").Count
            If NodeCount > 0 Then
                Return True
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnMsgBoxSettings(ByVal XDoc As XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, _
                                      ByRef StrDefEvent As String)
        Try
            Dim XElmt As XmlElement
            ' ERRMSG/MSGBOXSET must hold BTNTYPE, DEFFOCUS and DEFEVENT. A missing element throws.
            XElmt = XDoc.SelectSingleNode("ERRMSG").Item("MSGBOXSET")
            StrBtnType = XElmt.Item("BTNTYPE").InnerText
            StrDefFocus = XElmt.Item("DEFFOCUS").InnerText
            StrDefEvent = XElmt.Item("DEFEVENT").InnerText
            XElmt = Nothing
        Catch
            Throw
        End Try
    End Function

    '''''Purpose     :	This function Build and return the client script for showing messages in message box.
    '''''Parameters  :	Action - Denotes the current Toolbar action.
    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        Try
            Dim StrScriptdetail As String
            Dim XDoc As XmlDocument = New XmlDocument
            XDoc.LoadXml(StrRtnErrMsg)
            Dim XRoot As System.Xml.XmlNode
            Dim StrBtnType, StrDefFocus, StrDefEvent, StrScrType As String
            XRoot = XDoc.SelectSingleNode("ERRMSG")
            'get message Box Parameters 
            If XRoot.SelectNodes("MSGBOXSET").Count > 0 Then
                FnMsgBoxSettings(XDoc, StrBtnType, StrDefFocus, StrDefEvent)
            Else
                Select Case Action
                    ' An action not listed in either case, with no MSGBOXSET, leaves the three
                    ' button strings as Nothing.
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "PB", "Z", "CN", "AP"
                        StrBtnType = "ok"
                        StrDefFocus = "ok"
                        StrDefEvent = "ok"
                    Case "C", "A", "E"
                        ' The existence check matches element names regardless of case.
                        If FnIsMsgTypeExist(StrRtnErrMsg, UCase("BRExceptions")) Then
                            ' For create, add or edit with business-rule exceptions, the question
                            ' is appended to MSGVALUE and a yes/no box defaults its event to "no".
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
            ' An edit with an empty MSGVALUE shows no box and reloads data instead.
            ' ViewState("StrRtnErrMsg") is then not updated.
            If Action = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "" Then
                FnRetriveFromDs()
                Exit Function
            Else
                ' Every value is JavaScript-string encoded, so quotes or line breaks in the
                ' message cannot end the literals.
                StrScriptdetail = "<SCRIPT language='javascript'>FnDispMsg('" & System.Web.HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) & "','','','" & System.Web.HttpUtility.JavaScriptStringEncode(StrBtnType) & "', 'Alert',true,'" & System.Web.HttpUtility.JavaScriptStringEncode(StrDefFocus) & "','" & System.Web.HttpUtility.JavaScriptStringEncode(StrDefEvent) & "');"
            End If
            ' Process messages add the after-action script only when AfterTbAction is set.
            ' Validations messages are handled whether or not it is set.
            If AfterTbAction And FnIsMsgTypeExist(StrRtnErrMsg, UCase("Process")) Then
                'As we are storing which type of screen was this immediate Last Screen,
                'therefore we are accessing the type of Screen from stored screen type.

                If Me.ViewState("ScrType") <> Nothing Then
                    StrScrType = CType(Me.ViewState("ScrType"), String)
                Else
                    ''Here we are reching if viewstate is no effective for Screen
                    ''Means, there is no Child,
                    ''Set the Variable according to value of blnHasChildPage
                    If blnHasChildPage Then
                        StrScrType = "Y"
                    Else
                        StrScrType = "N"
                    End If
                End If
                HdnScrType.Value = Trim(StrScrType)
                'set focus to next control on ok keypress
                StrScriptdetail = StrScriptdetail & "FnAfterTBaction('" & Trim(StrScrType) & "');"
            ElseIf FnIsMsgTypeExist(StrRtnErrMsg, UCase("Validations")) Then
                'Purpose     :	When Checker gives back the screen in modify mode, it goes to validations with its previous 
                'toolbar action.
                '			    Because of this it looses its TB Action (MODIFY) before going to validations. So, we need to 
                'again set TB action with its previous action.     
                'Setting tb action when requied.
                ToolTxt.Value = Me.ViewState("PreTBAction")

                If Me.ViewState("ScrType") <> Nothing Then
                    StrScrType = CType(Me.ViewState("ScrType"), String)
                Else
                    ''Here we are reching if viewstate is no effective for Screen
                    ''Means, there is no Child,
                    ''Set the Variable according to value of blnHasChildPage
                    If blnHasChildPage Then
                        StrScrType = "Y"
                    Else
                        StrScrType = "N"
                    End If

                End If
                HdnScrType.Value = Trim(StrScrType)
                StrScriptdetail = StrScriptdetail & "objTB.Build('" & Trim(StrScrType) & "');objTB.fnChangeTBBtn('" & Trim(StrScrType) & "');"
            End If

            StrScriptdetail = StrScriptdetail & "</SCRIPT>"
            ' Under the "ErrorMsg" key, a second registration in the same request is ignored.
            RegisterStartupScript("ErrorMsg", StrScriptdetail)
            'Storing Viewstate of Return Message incase need to build check page message box after checker close.
            Me.ViewState("StrRtnErrMsg") = StrRtnErrMsg

        Catch
            Throw
        End Try
    End Function

    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Try
            Dim XDoc As XmlDocument = New XmlDocument
            XDoc.LoadXml(XMLStr)
            Dim XElmt As XmlElement
            XElmt = XDoc.GetElementsByTagName(TagName).Item(0)
            ' The new content is always the first MSGVALUE text plus value, whatever TagName is.
            ' It is set as InnerXml, so markup in value is parsed. For example, "Limit exceeded."
            ' becomes "Limit exceeded. Do You Want to Continue? ".
            XElmt.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") + value
            Return XDoc.InnerXml
        Catch
            Throw
        End Try
    End Function

    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Try
            Dim XDoc As XmlDocument = New XmlDocument
            XDoc.LoadXml(Str)
            Dim XNodeList As XmlNodeList = XDoc.GetElementsByTagName(TagName)
            If XNodeList.Count > 0 Then
                ' Only the first matching element is read. Malformed XML throws XmlException to
                ' the caller.
                Return XNodeList.Item(0).InnerXml
            Else
                Return ""
            End If
        Catch
            Throw
        End Try
    End Function

#End Region

#Region " RetPageHdnVal "

    ''' <summary>
    ''' Positions are 1-based: 1 menu id, 2 screen id, 3 menu path, 4 access code, matching the
    ''' MID|SCR|MPT|ACR order. For "M1|S2|P|A", position 4 returns "A". A value with fewer fields
    ''' returns "". An empty value splits into one empty field, so position 1 returns "". Position 0
    ''' would index -1 and throw.
    ''' </summary>
    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        Try
            Dim ScrValues(4) As String
            ScrValues = Split(Value, "|")
            'Menu Action = 0, Screen Action =1, Path Action = 2, Rights Action =3
            If ScrValues.Length >= ForMenuOrScreenOrPathOrRights Then
                Return ScrValues(ForMenuOrScreenOrPathOrRights - 1)
            Else
                Return ""
            End If
        Catch
            Throw
        End Try
    End Function

#End Region

    Private Function FnGetUnAuthorizedId(ByVal MenuId As String, ByVal KeyFields As String)
        Dim StrUnAuthId(2) As String
        Try

            ' The user's unique id is passed so the lookup can leave out records this user
            ' entered.
            Dim StrUsrId As String = Session("UNQID")        'Get Session of User Login Id To Avoid Self Authorization
            StrUnAuthId = objUIFunctions.FnGetUnAuthorizedId(StrUsrId, MenuId, KeyFields)
            Return StrUnAuthId

        Catch
            Throw
        End Try
    End Function

    Private Function FnInitScrSessions()
        Try
            ' The old value is copied first because the hidden field is rebuilt in place below.
            ' Each field falls back to it only when its query string key is absent or empty.
            Dim ScrValues As String = HdnPageQryStrVal.Value    'Copy Viewstate from Hidden Field
            If Not Request.QueryString("MID") = "" Then HdnPageQryStrVal.Value = Request.QueryString("MID") & "|" Else HdnPageQryStrVal.Value = FnRetPageHdnVal(ScrValues, 1) & "|"
            If Not Request.QueryString("SCR") = "" Then HdnPageQryStrVal.Value &= Request.QueryString("SCR") & "|" Else HdnPageQryStrVal.Value &= FnRetPageHdnVal(ScrValues, 2) & "|"
            If Not Request.QueryString("MPT") = "" Then HdnPageQryStrVal.Value &= Request.QueryString("MPT") & "|" Else HdnPageQryStrVal.Value &= FnRetPageHdnVal(ScrValues, 3) & "|"
            If Not Request.QueryString("ACR") = "" Then HdnPageQryStrVal.Value &= Request.QueryString("ACR") Else HdnPageQryStrVal.Value &= FnRetPageHdnVal(ScrValues, 4)
            ' HdnStrTag keeps its earlier value when the rebuilt fourth field is empty.
            If Not FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) = "" Then HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

        Catch
            Throw
        End Try

    End Function

#End Region

End Class
