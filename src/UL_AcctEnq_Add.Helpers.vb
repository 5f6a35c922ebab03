' Handles this page's toolbar and Get-It box and the helpers they share. Toolbar actions G, H and
' U set the "evOprtnTag" entry in ColnEntVar, save state, and then either redirect to the add page
' or run the matching Get procedure in place. Get-It looks up a target screen and opens or
' redirects to it. The message helpers read the ERRMSG XML held in StrRtnErrMsg, choose dialog
' buttons, and emit a startup script calling FnDispMsg. Screen context comes from the
' pipe-delimited HdnPageQryStrVal (menu id, screen id, menu path, access rights), read by 1-based
' position through FnRetPageHdnVal.
#Region "NameSpace"
Imports WELNONODBObj
Imports System.Web
Imports System.Web.UI.Page
#End Region

Partial Public Class UL_AcctEnq_Add
    Inherits System.Web.UI.Page

#Region "Class Level Variables"
#End Region

#Region "Controls"
#End Region

#Region "Tool_Bar Events"
    ''' <summary>
    ''' Runs the toolbar action whose letter is in ToolTxt, not the Action argument. When the
    ''' current tag is "V", the letter is stored in Session(screen id &amp; "CALLED") and the page
    ''' is re-requested. Otherwise the draft, history or unauthorised procedure runs on this
    ''' request. In both cases the entity and dataset values are saved first.
    ''' </summary>
    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)

        Try
            ' The four parts of HdnPageQryStrVal are read up front so every redirect below
            ' rebuilds the same query string (ACR, MID, SCR, MPT).
            Dim StrBtnClick As String, StrAcr As String, StrScr As String, StrMPT As String, StrMID As String
            StrMID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            StrScr = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            StrMPT = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            StrAcr = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            If ToolTxt.Value.Trim = "G" Then
                ' Audit rows are written only when the call does not come from a message dialog,
                ' so a message follow-up is not logged twice.
                If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScr & "CALLED", "G")

                    FnChangeColValues("evOprtnTag", "G")
                    ' Storage and session are written before the redirect so the re-requested page
                    ' can restore the entity values and the "G" tag.
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        ' Passing False lets the rest of this request run instead of ending it
                        ' with an abort; CHILD=YES is added only for child pages.
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMID & "&SCR=" & StrScr & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMID & "&SCR=" & StrScr & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "", False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "G")
                    ' The tag is changed before ProcGetDraftAction runs, and the state is saved
                    ' only after it, so the stored values include what the draft fetch loaded.
                    Call ProcGetDraftAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim = "H" Then
                If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScr & "CALLED", "H")
                    FnChangeColValues("evOprtnTag", "H")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMID & "&SCR=" & StrScr & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMID & "&SCR=" & StrScr & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "", False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "H")

                    Call ProcGetHistoryAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim = "U" Then
                If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScr & "CALLED", "U")
                    FnChangeColValues("evOprtnTag", "U")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMID & "&SCR=" & StrScr & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMID & "&SCR=" & StrScr & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "", False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "U")

                    Call ProcGetUnauthorised()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If
            End If

        Catch
            Throw
        End Try
    End Function
#End Region

#Region "GetIt Button Event"
    ''' <summary>
    ''' Resolves the code typed into txtGetIt, upper-cased, through FnGetItCommon. The lookup uses
    ''' the current screen id, user id and job role. Nothing back means no match, so focus returns
    ''' to the box.
    ''' </summary>
    Private Function FnGetIt()
        Try
            Dim strvalue As String, htGetValue As Collection
            strvalue = Request.Form("txtGetIt").ToUpper
            htGetValue = New Collection

            htGetValue = objUIFunctions.FnGetItCommon(strvalue, FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), Session.Item("evUsrId"), Session.Item("evJobRole"))

            If IsNothing(htGetValue) = True Then
                SetFocus("txtGetIt")
                Exit Function
            End If

            Session("BtnTriggered") = "btnGetIt"
            ' Continues only when HasValues is -1, the numeric value of True in Visual Basic.
            If htGetValue("HasValues") = -1 Then

                Dim strPageQryStr As String
                ' HdnPageQryStrVal is swapped to the target screen's menu id, screen id, menu path
                ' and rights while the navigation is set up. It is put back at the end so this
                ' page keeps its own context.
                strPageQryStr = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = htGetValue("MnuId") + "|"
                HdnPageQryStrVal.Value += htGetValue("ScreenId") + "|"
                HdnPageQryStrVal.Value += htGetValue("MenuPath") + "|"
                HdnPageQryStrVal.Value += htGetValue("AccessRights")
                'To Make Unique Value for each screen . Bcoz of multiple screen in one session 
                Session.Item(htGetValue("ScreenId") & "CALLED") = htGetValue("ScrAcronym") + StrSeperator
                'End of making unique code
                Session.Item(htGetValue("ScreenId") & "CALLED") += htGetValue("ScrType") + StrSeperator
                ' The session key is built from the target screen id, so pages open in one session
                ' do not overwrite each other. The value is acronym, type, mode and key fields
                ' joined by StrSeperator.
                Session.Item(htGetValue("ScreenId") & "CALLED") += htGetValue("Mode") + StrSeperator
                Session.Item(htGetValue("ScreenId") & "CALLED") += htGetValue("KeyFields")
                Session.Item(htGetValue("ScreenId") & "PrntTlBarAXN") = htGetValue("Mode")

                ' A new window is opened by script only when SplitLength is above 1 and the type
                ' is "EV" or "N"; every other case redirects this window to PageType.
                If htGetValue("SplitLength") > 1 Then
                    If UCase(htGetValue("ScrType")) = "EV" Then
                        Session.Item("evScrType") = "EV"
                        RegisterStartupScript("OpenNewWindow", htGetValue("PageType"))
                    ElseIf UCase(htGetValue("ScrType")) = "N" Then
                        RegisterStartupScript("OpenNewWindow", htGetValue("PageType"))
                    Else
                        Response.Redirect(htGetValue("PageType"), False)
                    End If
                Else
                    Response.Redirect(htGetValue("PageType"), False)
                End If
                HdnPageQryStrVal.Value = strPageQryStr
            End If

        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Common Web Function"
    'Added on 16/3/2007 for Change in Collection
    '---To Change Value of One Variable
    Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        ' ColnEntVar is an array of Collections, each holding a "NAME" and an "INNERTEXT" item.
        ' ColnEntVar must already exist, since UBound on an unset array raises an error.
        Dim i, intMaxValue As Integer
        Dim tmpValue As Object


        Try

            intMaxValue = UBound(ColnEntVar)
            For i = 0 To intMaxValue
                ' The loop does not stop at the first match, so every entry with this name gets
                ' the new value.
                If ColnEntVar(i).Item("NAME") = ItemName Then

                    tmpValue = ColnEntVar(i).Item("INNERTEXT")

                    ' A Collection item cannot be replaced in place, so INNERTEXT is removed and
                    ' added again under the same key. With Append, "A" plus "B" stores "AB".
                    ColnEntVar(i).Remove("INNERTEXT")
                    If Append = True Then

                        ColnEntVar(i).Add(tmpValue + ItemValue, "INNERTEXT")
                    Else

                        ColnEntVar(i).Add(ItemValue, "INNERTEXT")
                    End If

                End If

            Next
        Catch
            Throw
        End Try
    End Function
    '---To Return Value from Entity
    Function FnRtnColValue(ByVal ItemName As String) As String
        ' Returns the INNERTEXT of the first entry whose NAME matches. Returns "" when nothing
        ' matches or when ColnEntVar is not set.
        Dim i, intMaxValue As Integer
        Dim Value As Object
        Try

            Value = ""

            If Not IsNothing(ColnEntVar) Then
                intMaxValue = UBound(ColnEntVar)
                For i = 0 To intMaxValue

                    If ColnEntVar(i).Item("NAME") = ItemName Then


                        Value = ColnEntVar(i).Item("INNERTEXT")

                        Exit For
                    End If

                Next
            End If
            Return Value
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The tag name is matched regardless of case. Returns
    ''' False when no such node exists under ERRMSG. XML without an ERRMSG root fails with an
    ''' exception.
    ''' </summary>
    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Dim XDoc As System.Xml.XmlDocument
        Dim XNode As System.Xml.XmlNode
        Dim MsgCount As Integer

        Try
            XDoc = New System.Xml.XmlDocument
            XDoc.LoadXml(StrXML)
            XNode = XDoc.SelectSingleNode("ERRMSG")
            ' XPath 1.0 has no upper-case function, so translate maps a to z onto A to Z in each
            ' child's name before comparing it with UCase(MsgType). For "Process", both <process>
            ' and <PROCESS> count.
            MsgCount = XNode.SelectNodes("*[translate(name(), 'abcdefghijklmnopqrstuvwxyz', 'ABCDEFGHIJKLMNOPQRSTUVWXYZ') = '" & UCase(MsgType) & "']").Count

            If MsgCount > 0 Then
                Return True
            End If

        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Copies BTNTYPE, DEFFOCUS and DEFEVENT from ERRMSG/MSGBOXSET into the three ByRef strings. A
    ''' missing MSGBOXSET or child element raises an error when its InnerText is read.
    ''' </summary>
    Private Function FnMsgBoxSettings(ByVal XDoc As System.Xml.XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Dim MsgBoxSettings As System.Xml.XmlElement
        Try
            MsgBoxSettings = XDoc.SelectSingleNode("ERRMSG").Item("MSGBOXSET")
            StrBtnType = MsgBoxSettings.Item("BTNTYPE").InnerText
            StrDefFocus = MsgBoxSettings.Item("DEFFOCUS").InnerText
            StrDefEvent = MsgBoxSettings.Item("DEFEVENT").InnerText
            MsgBoxSettings = Nothing
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Builds and registers the script that shows StrRtnErrMsg. Button settings come from the
    ''' message's own MSGBOXSET when present, otherwise from Action. The script then restores the
    ''' toolbar for Process or Validations messages, and the message is kept in ViewState.
    ''' </summary>
    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        Dim errMsg As String, StrScrTyp As String, StrBtnType As String, StrDefFocus As String, StrDefEvent As String
        Try
            Dim xDoc As System.Xml.XmlDocument
            Dim xNode As System.Xml.XmlNode
            Dim blnErrMsg As Boolean
            Dim StrChildMsg As String

            xDoc = New System.Xml.XmlDocument
            xDoc.LoadXml(StrRtnErrMsg)
            xNode = xDoc.SelectSingleNode("ERRMSG")
            If xNode.SelectNodes("MSGBOXSET").Count > 0 Then
                FnMsgBoxSettings(xDoc, StrBtnType, StrDefEvent, StrDefFocus)
            Else
                Select Case Action
                    ' Actions not listed in any case leave the three button strings unset; they
                    ' are then joined into the script as empty text.
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "PB", "Z", "AP", "P" 'Fetch, View Actions ,Create New actions,Modify New a,Cancel New actions,Authorisation Actions.
                        StrBtnType = "ok"
                        StrDefEvent = "ok"
                        StrDefFocus = "ok"
                    Case "C", "A", "E"
                        ' For C, A and E, a BRExceptions message gets resource P038 appended to
                        ' its MSGVALUE and a yes/no dialog, defaulting to "yes" with focus on
                        ' "no".
                        blnErrMsg = FnIsMsgTypeExist(StrRtnErrMsg, UCase("BRExceptions"))

                        If blnErrMsg = True Then
                            StrRtnErrMsg = FnSetTagValue(StrRtnErrMsg, "MSGVALUE", objTdll.FNReadResource("P038", strlang, "MSG"))

                            StrBtnType = "yesno"
                            StrDefEvent = "yes"
                            StrDefFocus = "no"
                        Else
                            StrBtnType = "ok"
                            StrDefEvent = "ok"
                            StrDefFocus = "ok"
                        End If
                    Case "CN"
                        ' StrChildMsg stays empty unless a child page exists. It is passed as the last
                        ' argument of FnDispMsg.
                        If blnHasChildPage = True Then
                            StrChildMsg = objTdll.FNReadResource("P039", strlang, "MSG")
                            StrBtnType = "yesno"
                            StrDefEvent = "yes"
                            StrDefFocus = "yes"
                        Else
                            StrBtnType = "ok"
                            StrDefEvent = "ok"
                            StrDefFocus = "ok"
                        End If
                End Select
            End If

            ' Checked after the P038 append, so for "E" this path is taken only when no message
            ' text exists. The page is then refilled through FnRetriveFromDs and no dialog is
            ' registered.
            If Action = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "" Then
                FnRetriveFromDs()
                Exit Function
            End If

            Dim StrCode As String, strsts As String, StrJavaCode As String
            ' Both the message XML and the child message pass through JavaScriptStringEncode,
            ' because they sit inside single-quoted script string literals.
            StrJavaCode = "<SCRIPT language='javascript'>FnDispMsg('" & HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) & "','','','" & StrBtnType & "', 'Alert',true,'" & StrDefEvent & "','" & StrDefFocus & "','" & HttpUtility.JavaScriptStringEncode(StrChildMsg) & "');"
            ' Toolbar state is rebuilt only for Process messages after a toolbar action, or for
            ' any Validations message. The screen type is taken from ViewState("ScrType") first,
            ' then "Y" when a child page exists, else "N".
            If AfterTbAction = True And FnIsMsgTypeExist(StrRtnErrMsg, UCase("Process")) = True Then

                If Not Me.ViewState("ScrType") = Nothing Then
                    'To Initialize the Toolbar, Session.Item("ScrType") is needed for toolbar initialization 
                    strsts = Me.ViewState("ScrType")
                ElseIf blnHasChildPage = True Then
                    strsts = "Y"
                Else
                    strsts = "N"
                End If
                HdnScrType.Value = Trim(strsts)
                StrJavaCode += "FnAfterTBaction('" & Trim(strsts) & "');"

            ElseIf FnIsMsgTypeExist(StrRtnErrMsg, UCase("Validations")) = True Then

                ' On a Validations message, ToolTxt goes back to the toolbar action saved before
                ' this one.
                ToolTxt.Value = Me.ViewState("PreTBAction")
                If Not Me.ViewState("ScrType") = Nothing Then
                    'To Initialize the Toolbar, Session.Item("ScrType") is needed for toolbar initialization 
                    strsts = Me.ViewState("ScrType")

                ElseIf blnHasChildPage = True Then
                    strsts = "Y"
                Else
                    strsts = "N"
                End If
                HdnScrType.Value = Trim(strsts)
                StrJavaCode += "objTB.Build('" & Trim(strsts) & "');objTB.fnChangeTBBtn('" & Trim(strsts) & "');"

            End If

            StrJavaCode += "</SCRIPT>"
            ' A startup script is emitted once per key, so a second "ErrorMsg" registration in the
            ' same request would not appear.
            RegisterStartupScript("ErrorMsg", StrJavaCode)

            Me.ViewState("StrRtnErrMsg") = StrRtnErrMsg
        Catch
            Throw
        End Try
    End Function

    'Added on 18/03/2007
    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Dim XDoc As System.Xml.XmlDocument
        Dim NewElement As System.Xml.XmlElement

        Try
            XDoc = New System.Xml.XmlDocument
            XDoc.LoadXml(XMLStr)
            NewElement = XDoc.GetElementsByTagName(TagName).Item(0)
            NewElement.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") & value
            Return XDoc.InnerXml
        Catch
            Throw
        End Try
    End Function
    'Added on 18/03/2007
    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Dim XDoc As System.Xml.XmlDocument
        Dim XNodeList As System.Xml.XmlNodeList

        Try
            XDoc = New System.Xml.XmlDocument
            XDoc.LoadXml(Str)
            XNodeList = XDoc.GetElementsByTagName(TagName)
            If XNodeList.Count > 0 Then
                Return XNodeList.Item(0).InnerXml
            Else
                Return ""
            End If
        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Positions count from 1. For "M1|S1|P1|R1", 2 gives "S1" and 5 gives "", while 0 reaches
    ''' index -1 and raises an error.
    ''' </summary>
    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        Dim PageHdnVal() As String
        Try
            ReDim PageHdnVal(4)
            PageHdnVal = Split(Value, "|")

            If PageHdnVal.Length >= ForMenuOrScreenOrPathOrRights Then
                Return PageHdnVal(ForMenuOrScreenOrPathOrRights - 1)
            Else
                Return ""
            End If

        Catch
            Throw
        End Try
    End Function

    'START: MOD_004_071104
    Private Function FnGetUnAuthorizedId(ByVal MenuId As String, ByVal KeyFields As String)
        Dim UnAuthRowId() As String, StrUnq As String
        Try
            ReDim UnAuthRowId(2)
            StrUnq = CType(Session("UNQID"), String)
            UnAuthRowId = objUIFunctions.FnGetUnAuthorizedId(StrUnq, MenuId, KeyFields)
            Return UnAuthRowId
        Catch
            Throw
        End Try
    End Function
    'END: MOD_004_071104
#End Region
End Class
