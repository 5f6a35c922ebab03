' Supports the page's toolbar and message handling. The hidden field HdnPageQryStrVal holds a
' pipe-delimited value, and FnRetPageHdnVal pulls out its menu id, screen id, menu path or access
' rights to build redirect query strings and audit calls. ColnEntVar is a shared name/value store
' whose "evOprtnTag" entry is read with FnRtnColValue and set with FnChangeColValues to decide
' whether a toolbar action redirects or runs in place. FnShowMsgPage parses the ERRMSG XML in
' StrRtnErrMsg through the tag and message-type helpers and registers a client script that shows
' the message and may rebuild the toolbar.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Xml
Imports System.Web.SessionState

Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.FileSystem
Imports Microsoft.VisualBasic.Interaction
Imports System.Web.HttpServerUtility
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.DataSourceControl

Imports System.Web.UI.WebControls.WebControl
Imports System.Security.Cryptography
Imports System.Web.Security
Imports System.Collections.Generic

Partial Public Class UL_MedBenefit_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Runs only when the trimmed ToolTxt value is "G", "H" or "U"; any other value does nothing,
    ''' and the Action argument is not read. When evOprtnTag is "V", the letter is recorded and
    ''' state is saved, then the user is redirected to StrAddPageName. Otherwise the matching fetch
    ''' runs on this page. Passing blnFrmShowMsg as True skips the audit insert.
    ''' </summary>
    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        'Audit trail for buttons starts here
        Try

            Dim StrMenuId As String
            ' Positions are 1-based: 1 is the menu id, 2 the screen id, 3 the menu path and 4 the
            ' access rights.
            StrMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)

            Dim StrScreenId As String
            StrScreenId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)

            Dim StrMenuPath As String
            StrMenuPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            '-- to Get the Access Rights

            Dim strAcr As String
            strAcr = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            If ToolTxt.Value.Trim = "G" Then
                'BEGIN: Code added for Mantis Issue Id : 3486
                If Not blnFrmShowMsg Then
                    ' The audit call takes the menu id again from position 1 and today's date
                    ' formatted with Global_asax.DateFormat.
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                End If
                'END: Code added for Mantis Issue Id : 3486
                If FnRtnColValue("evOprtnTag") = "V" Then
                    ' The session key is the screen id followed by "CALLED", so screen "S12"
                    ' stores "G" under "S12CALLED".
                    Session.Add(StrScreenId & "CALLED", "G")
                    FnChangeColValues("evOprtnTag", "G")
                    ' State is saved before the redirect because the redirected request gets a new
                    ' page instance and the query string carries only the menu values. Redirect is
                    ' called with False, so the current request is not aborted.
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        'Code modified for CHILD PAGE
                        Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    ' In this branch the tag is changed before the draft is fetched, and storage
                    ' is saved after the fetch instead of before it.
                    FnChangeColValues("evOprtnTag", "G")
                    ProcGetDraftAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If

            ElseIf ToolTxt.Value.Trim = "H" Then
                'BEGIN: Code added for Mantis Issue Id : 3486
                If Not blnFrmShowMsg Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                End If
                'END: Code added for Mantis Issue Id : 3486
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScreenId & "CALLED", "H")
                    FnChangeColValues("evOprtnTag", "H")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        'Code modified for CHILD PAGE
                        Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "H")
                    ProcGetHistoryAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If

            ElseIf ToolTxt.Value.Trim = "U" Then
                'BEGIN: Code added for Mantis Issue Id : 3486
                If Not blnFrmShowMsg Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                End If
                'END: Code added for Mantis Issue Id : 3486
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScreenId & "CALLED", "U")
                    FnChangeColValues("evOprtnTag", "U")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        'Code modified for CHILD PAGE
                        Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "U")
                    ProcGetUnauthorised()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If

            End If
        Catch

            ' A bare Throw rethrows the original exception with its stack trace intact.
            Throw

        End Try
        'Audit trail for buttons ends here.
    End Function


    ''' <summary>
    ''' Looks up the screen typed into txtGetIt, uppercased, for the current screen id, user and job
    ''' role. A missing form field makes ToUpper fail, and that error is rethrown.
    ''' </summary>
    Private Function FnGetIt()
        Try
            Dim strGetIt As String
            Dim StrQryStr As String
            Dim MenuDtls As Collection

            strGetIt = Request.Form("txtGetIt").ToUpper()

            MenuDtls = New Collection
            MenuDtls = objUIFunctions.FnGetItCommon(strGetIt, FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), Session("evUsrId"), Session("evJobRole"))

            ' When no details come back, focus returns to the input box and nothing else happens.
            If IsNothing(MenuDtls) Then
                SetFocus("txtGetIt")
                Exit Try
            End If

            Session("BtnTriggered") = "btnGetIt"

            ' The value is compared with -1, which is the numeric form of True in VB.
            If MenuDtls("HasValues") = -1 Then
                ' The current hidden value is kept here and restored at the end of the block. The
                ' restore still runs because the redirects below pass False.
                StrQryStr = HdnPageQryStrVal.Value

                HdnPageQryStrVal.Value = MenuDtls("MnuId") + "|"
                HdnPageQryStrVal.Value += MenuDtls("ScreenId") + "|"
                HdnPageQryStrVal.Value += MenuDtls("MenuPath") + "|"
                HdnPageQryStrVal.Value += MenuDtls("AccessRights")
                ' The entry is built as acronym, screen type, mode and key fields, each followed
                ' by StrSeperator except the last.
                Session.Item(MenuDtls("ScreenId") & "CALLED") = MenuDtls("ScrAcronym") + StrSeperator
                Session.Item(MenuDtls("ScreenId") & "CALLED") += MenuDtls("ScrType") + StrSeperator
                Session.Item(MenuDtls("ScreenId") & "CALLED") += MenuDtls("Mode") + StrSeperator
                Session.Item(MenuDtls("ScreenId") & "CALLED") += MenuDtls("KeyFields")
                Session(MenuDtls("ScreenId") & "PrntTlBarAXN") = MenuDtls("Mode")
                ' When SplitLength is above 1, types "EV" and "N" register PageType as a startup
                ' script. Every other case, including SplitLength of 1 or less, redirects to
                ' PageType as a URL.
                If MenuDtls("SplitLength") > 1 Then
                    Select Case UCase(MenuDtls("ScrType"))
                        Case "EV"
                            Session("evScrType") = "EV"
                            RegisterStartupScript("OpenNewWindow", MenuDtls("PageType"))
                        Case "N"
                            RegisterStartupScript("OpenNewWindow", MenuDtls("PageType"))
                        Case Else
                            Response.Redirect(MenuDtls("PageType"), False)
                    End Select
                Else
                    Response.Redirect(MenuDtls("PageType"), False)
                End If

                HdnPageQryStrVal.Value = StrQryStr


            End If

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Every entry of ColnEntVar whose "NAME" equals ItemName gets a new "INNERTEXT", so duplicate
    ''' names are all updated and no match changes nothing. The old item is removed and re-added
    ''' because a VB Collection item cannot be reassigned by key. With Append, "AB" and "C" give
    ''' "ABC". There is no Nothing check on ColnEntVar here, so UBound raises an error when it is
    ''' unset.
    ''' </summary>
    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Try
            Dim IntUpper As Integer = UBound(ColnEntVar)
            Dim IntItem As Integer
            Dim StrOldValue As Object
            Dim i As Integer

            For i = 0 To IntUpper
                If ColnEntVar(i)("NAME") = ItemName Then
                    StrOldValue = ColnEntVar(i)("INNERTEXT")
                    ColnEntVar(i).Remove("INNERTEXT")
                    If Append Then
                        ColnEntVar(i).Add(StrOldValue + ItemValue, "INNERTEXT")
                    Else
                        ColnEntVar(i).Add(ItemValue, "INNERTEXT")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns the "INNERTEXT" of the first entry whose "NAME" matches. It returns "" when no entry
    ''' matches or when ColnEntVar is Nothing.
    ''' </summary>
    Public Function FnRtnColValue(ByVal ItemName As String) As String
        Try
            FnRtnColValue = ""
            If Not IsNothing(ColnEntVar) Then
                Dim IntUpper As Integer = UBound(ColnEntVar)
                Dim IntItem As Integer
                Dim i As Integer

                For i = 0 To IntUpper
                    If ColnEntVar(i)("NAME") = ItemName Then
                        Return ColnEntVar(i)("INNERTEXT")
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Counts children of the root ERRMSG with that name, and the root must be ERRMSG. The
    ''' match ignores case. Returns False when there
    ''' are none.
    ''' </summary>
    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Dim Xdoc As XmlDocument
        Dim Xnode, XnodeLog As XmlNode
        Dim Xele As XmlElement
        Dim Xchk As Integer

        Try
            Xdoc = New System.Xml.XmlDocument
            Xdoc.LoadXml(StrXML)
            ' A root with another name makes SelectSingleNode return Nothing, and the next line
            ' then raises a NullReferenceException.
            Xnode = Xdoc.SelectSingleNode("ERRMSG")
            ' translate maps only a to z to upper case, so element names are folded to ASCII
            ' capitals before the comparison with UCase(MsgType).
            Xchk = Xnode.SelectNodes("*[translate(name(), 'abcdefghijklmnopqrstuvwxyz', 'ABCDEFGHIJKLMNOPQRSTUVWXYZ') = '" & UCase(MsgType) & "']").Count
            If Xchk > 0 Then Return True
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Fills the three ByRef strings from BTNTYPE, DEFFOCUS and DEFEVENT under ERRMSG/MSGBOXSET. A
    ''' missing child makes Item return Nothing and the InnerText read fail.
    ''' </summary>
    Private Function FnMsgBoxSettings(ByVal XDoc As XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Dim Xele As XmlElement
        Try
            Xele = XDoc.SelectSingleNode("ERRMSG").Item("MSGBOXSET")
            StrBtnType = Xele.Item("BTNTYPE").InnerText
            StrDefFocus = Xele.Item("DEFFOCUS").InnerText
            StrDefEvent = Xele.Item("DEFEVENT").InnerText
            Xele = Nothing
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Chooses the button type, default focus and default event for the message in StrRtnErrMsg. It
    ''' then either reloads data from the dataset or registers a script calling FnDispMsg. The XML's
    ''' own MSGBOXSET settings take precedence over the per-action defaults.
    ''' </summary>
    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        Dim Xele As XmlElement
        Dim StrScript As String
        Dim StrBtnType, StrDefFocus, StrDefEvent, StrAddMsg As String
        Dim Xdocdtls As XmlDocument
        Dim Xnode As XmlNode

        Dim StrLocalScrType As String
        Dim blnMsgValue As Boolean
        Try
            Xdocdtls = New System.Xml.XmlDocument
            Xdocdtls.LoadXml(StrRtnErrMsg)
            Xnode = Xdocdtls.SelectSingleNode("ERRMSG")


            If Xnode.SelectNodes("MSGBOXSET").Count > 0 Then
                FnMsgBoxSettings(Xdocdtls, StrBtnType, StrDefFocus, StrDefEvent)
            Else
                Select Case Action
                    ' An action outside every case leaves the three strings Nothing, and they are
                    ' concatenated into the script as empty text.
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "PB", "Z", "AP", "P"
                        StrBtnType = "ok"
                        StrDefFocus = "ok"
                        StrDefEvent = "ok"
                    Case "C", "A", "E"
                        ' For "C", "A" and "E" with a BREXCEPTIONS child, resource text P038 is
                        ' appended to MSGVALUE. A yes/no box is then shown, with focus on yes and
                        ' "no" as the default event.
                        blnMsgValue = FnIsMsgTypeExist(StrRtnErrMsg, UCase("BRExceptions"))

                        If blnMsgValue Then
                            StrRtnErrMsg = FnSetTagValue(StrRtnErrMsg, "MSGVALUE", objTdll.FNReadResource("P038", strlang, "MSG"))
                            StrBtnType = "yesno"
                            StrDefFocus = "yes"
                            StrDefEvent = "no"
                        Else
                            StrBtnType = "ok"
                            StrDefFocus = "ok"
                            StrDefEvent = "ok"
                        End If
                    ' For "CN" on a page with child pages, resource text P039 goes in StrAddMsg
                    ' and is passed as the last FnDispMsg argument. Otherwise StrAddMsg stays
                    ' Nothing.
                    Case "CN"
                        If blnHasChildPage Then
                            StrAddMsg = objTdll.FNReadResource("P039", strlang, "MSG")
                            StrBtnType = "yesno"
                            StrDefFocus = "yes"
                            StrDefEvent = "yes"
                        Else
                            StrBtnType = "ok"
                            StrDefFocus = "ok"
                            StrDefEvent = "ok"
                        End If
                End Select
            End If

            ' And evaluates both sides, so the XML is parsed even when Action is not "E". For "E"
            ' with no MSGVALUE element, or an empty one, the page reloads from the dataset and no
            ' script is registered.
            If Action = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "" Then
                FnRetriveFromDs()
            Else
                StrScript = "<SCRIPT language='javascript'>"
                ' The message XML and the extra text sit inside single-quoted JavaScript literals,
                ' so they are encoded. The button strings are inserted as they are.
                StrScript += "FnDispMsg('" + HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) + "','','','" + StrBtnType + "', 'Alert',true,'" + StrDefFocus + "','" + StrDefEvent + "','" + HttpUtility.JavaScriptStringEncode(StrAddMsg) + "');"

                ' After a toolbar action, a "Process" message adds a call to FnAfterTBaction.
                ' Otherwise a "Validations" message resets ToolTxt and rebuilds the toolbar
                ' buttons.
                If AfterTbAction And FnIsMsgTypeExist(StrRtnErrMsg, UCase("Process")) Then

                    ' The comparison is late bound, so an empty string in ViewState also counts as
                    ' Nothing. In that case the type falls back to "Y" for pages with child pages
                    ' and "N" for the rest.
                    If ViewState("ScrType") <> Nothing Then
                        StrLocalScrType = ViewState("ScrType")
                    Else
                        If blnHasChildPage Then
                            StrLocalScrType = "Y"
                        Else
                            StrLocalScrType = "N"
                        End If
                    End If
                    HdnScrType.Value = Trim(StrLocalScrType)
                    StrScript += "FnAfterTBaction('" + Trim(StrLocalScrType) + "');"
                Else
                    If FnIsMsgTypeExist(StrRtnErrMsg, UCase("Validations")) Then
                        ' ToolTxt is set back to the value kept in ViewState under "PreTBAction"
                        ' before the toolbar is rebuilt.
                        ToolTxt.Value = ViewState("PreTBAction")

                        If ViewState("ScrType") <> Nothing Then
                            StrLocalScrType = ViewState("ScrType")
                        Else
                            If blnHasChildPage Then
                                StrLocalScrType = "Y"
                            Else
                                StrLocalScrType = "N"
                            End If
                        End If
                        HdnScrType.Value = Trim(StrLocalScrType)
                        StrScript += "objTB.Build('" + Trim(StrLocalScrType) + "');"
                        StrScript += "objTB.fnChangeTBBtn('" + Trim(StrLocalScrType) + "');"
                    End If
                End If


                StrScript += "</SCRIPT>"
                ' The script is registered under the key "ErrorMsg", and a second registration
                ' with the same key in one request is ignored. The message is kept in ViewState
                ' for the postback.
                RegisterStartupScript("ErrorMsg", StrScript)
                ViewState("StrRtnErrMsg") = StrRtnErrMsg
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Replaces the inner XML of the first element named TagName with the current MSGVALUE content
    ''' followed by value, then returns the whole document. With MSGVALUE "Rule failed." the result
    ''' is "Rule failed." plus the resource text. Because value is set as InnerXml, any markup in it
    ''' is parsed. A missing tag makes Item(0) Nothing and the assignment fail.
    ''' </summary>
    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Dim XDoc1 As XmlDocument
        Dim Xele As XmlElement
        Dim Xnode As XmlNodeList
        Try

            XDoc1 = New System.Xml.XmlDocument
            XDoc1.LoadXml(XMLStr)
            Xele = XDoc1.GetElementsByTagName(TagName).Item(0)
            Xele.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") + value
            Return XDoc1.InnerXml
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Searches the whole document with a case-sensitive name match. It returns the inner XML of
    ''' the first match, or "" when there is none; invalid XML throws.
    ''' </summary>
    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Dim XDoc1 As XmlDocument
        Dim Xele As XmlElement
        Dim Xnode As XmlNodeList

        Try

            XDoc1 = New System.Xml.XmlDocument
            XDoc1.LoadXml(Str)
            Xnode = XDoc1.GetElementsByTagName(TagName)

            If Xnode.Count > 0 Then
                Return Xnode(0).InnerXml
            Else
                Return ""
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Example: "M1|S2|Main|RW" with position 3 gives "Main", and position 5 gives "". An empty
    ''' value splits into one empty item, so position 1 gives "". Position 0 indexes -1 and throws.
    ''' </summary>
    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        Dim StrHdnVal() As String
        Try
            StrHdnVal = New String(4) {}

            StrHdnVal = Split(Value, "|")
            If StrHdnVal.Length >= ForMenuOrScreenOrPathOrRights Then
                Return StrHdnVal(ForMenuOrScreenOrPathOrRights - 1)
            Else
                Return ""
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Passes the session's UNQID with the menu id and key fields to objUIFunctions and returns the
    ''' array it produces. The three-slot array created first is replaced by that result.
    ''' </summary>
    Private Function FnGetUnAuthorizedId(ByVal MenuId As String, ByVal KeyFields As String)
        Try
            Dim StrRtrnId() As String
            Dim UnqId As String

            StrRtrnId = New String(2) {}
            UnqId = Session("UNQID")
            StrRtrnId = objUIFunctions.FnGetUnAuthorizedId(UnqId, MenuId, KeyFields)

            Return StrRtrnId

        Catch
            Throw
        End Try
    End Function

End Class
