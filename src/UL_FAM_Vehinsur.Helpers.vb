' Code-behind helpers for the vehicle insurance page. They set on-screen captions, run the G, H
' and U toolbar actions, handle the "Get It" jump to another screen, and read or write named
' entries in ColnEntVar. They share two pieces of state. HdnPageQryStrVal is a pipe-separated
' value that holds the menu id, screen id, menu path and access rights at positions 1 to 4.
' ColnEntVar is an array of collections, each keyed "NAME" and "INNERTEXT", and its "evOprtnTag"
' entry decides whether a toolbar action redirects or runs in place. The last two functions read
' an ERRMSG XML message.
Imports System.DBNull
Imports System.Xml
Imports System.Web.UI
Imports System.Web
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Partial Public Class UL_FAM_Vehinsur
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Each caption is produced by FnAsgnCaptn from four inputs: the XML document, a literal
    ''' default, a short key, and a resource text. The resource key is the menu id plus "_" plus
    ''' that short key, so menu id "M1" with key "AssetName" reads resource "M1_AssetName" in
    ''' language strlang.
    ''' </summary>
    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)
        Try
            Dim StrMenuId As String
            ' Position 1 of the hidden pipe value is the menu id that prefixes every resource key
            ' below.
            StrMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "Vechicle Insurance", "PGCaption", objTdll.FNReadResource(StrMenuId & "_PGCaption", strlang, "CAPTION"))
            LTXTAssetname.Text = FnAsgnCaptn(xmlDoc, "AssetName", "AssetName", objTdll.FNReadResource(StrMenuId & "_AssetName", strlang, "CAPTION"))
            LTXTBrID.Text = FnAsgnCaptn(xmlDoc, "Branch ID", "BrID", objTdll.FNReadResource(StrMenuId & "_BrID", strlang, "CAPTION"))
            LTXTTxnBrID.Text = FnAsgnCaptn(xmlDoc, "Txn Branch ID", "TxnBrID", objTdll.FNReadResource(StrMenuId & "_TxnBrID", strlang, "CAPTION"))
            LTXTTxnID.Text = FnAsgnCaptn(xmlDoc, "Txn ID", "TxnID", objTdll.FNReadResource(StrMenuId & "_TxnID", strlang, "CAPTION"))
            LTXTAssetID.Text = FnAsgnCaptn(xmlDoc, "AssetID", "AssetID", objTdll.FNReadResource(StrMenuId & "_AssetID", strlang, "CAPTION"))
            LTTDJoinDate_TEXT.Text = FnAsgnCaptn(xmlDoc, "Agreement Date", "JoinDate", objTdll.FNReadResource(StrMenuId & "_JoinDate", strlang, "CAPTION"))
            LTTDTxnDate_TEXT.Text = FnAsgnCaptn(xmlDoc, "Txn Date", "TxnDate", objTdll.FNReadResource(StrMenuId & "_TxnDate", strlang, "CAPTION"))
            LCBOAgentStatus.Text = FnAsgnCaptn(xmlDoc, "Status", "AgentStatus", objTdll.FNReadResource(StrMenuId & "_AgentStatus", strlang, "CAPTION"))
            LTXTTDSLimit.Text = FnAsgnCaptn(xmlDoc, "TDSLimit", "TDSLimit", objTdll.FNReadResource(StrMenuId & "_TDSLimit", strlang, "CAPTION"))
            LTXTTDSRate.Text = FnAsgnCaptn(xmlDoc, "TDSRate", "TDSRate", objTdll.FNReadResource(StrMenuId & "_TDSRate", strlang, "CAPTION"))
            LCHKPrimary.Text = FnAsgnCaptn(xmlDoc, "Is Primary Branch", "Primary", objTdll.FNReadResource(StrMenuId & "_Primary", strlang, "CAPTION"))
            TXTDOFPUR.Text = FnAsgnCaptn(xmlDoc, "Date of Purchase", "DOFPUR", objTdll.FNReadResource(StrMenuId & "_DOFPUR", strlang, "CAPTION"))
            LTXTVehireg.Text = FnAsgnCaptn(xmlDoc, "Vehicle regn number", "VGN", objTdll.FNReadResource(StrMenuId & "_VGN", strlang, "CAPTION"))
            LTXTNameofinscom.Text = FnAsgnCaptn(xmlDoc, "Name of Inusrance Company", "Insur", objTdll.FNReadResource(StrMenuId & "_Insur", strlang, "CAPTION"))
            LTXTChasis.Text = FnAsgnCaptn(xmlDoc, "Chasis Number", "Chasisno", objTdll.FNReadResource(StrMenuId & "_Chasisno", strlang, "CAPTION"))
            LTXTAddress2.Text = FnAsgnCaptn(xmlDoc, "Address 2", "Addr2", objTdll.FNReadResource(StrMenuId & "_Addr2", strlang, "CAPTION"))
            LTXTAddress3.Text = FnAsgnCaptn(xmlDoc, "Address 3", "Addr3", objTdll.FNReadResource(StrMenuId & "_Addr3", strlang, "CAPTION"))
            LTXTFY1.Text = FnAsgnCaptn(xmlDoc, "2012-2013", "FY1", objTdll.FNReadResource(StrMenuId & "_FY1", strlang, "CAPTION"))
            LTXTFY2.Text = FnAsgnCaptn(xmlDoc, "2011-2012", "FY2", objTdll.FNReadResource(StrMenuId & "_FY2", strlang, "CAPTION"))
            LTXTFY3.Text = FnAsgnCaptn(xmlDoc, "2010-2011", "FY3", objTdll.FNReadResource(StrMenuId & "_FY3", strlang, "CAPTION"))
            LTXTFatherName.Text = FnAsgnCaptn(xmlDoc, "Father Name/Husband Name", "LFName", objTdll.FNReadResource(StrMenuId & "_LFName", strlang, "CAPTION"))
            LTXTCity.Text = FnAsgnCaptn(xmlDoc, "City", "City", objTdll.FNReadResource(StrMenuId & "_City", strlang, "CAPTION"))
            LTXTState.Text = FnAsgnCaptn(xmlDoc, "State", "State", objTdll.FNReadResource(StrMenuId & "_State", strlang, "CAPTION"))
            LTXTPincode.Text = FnAsgnCaptn(xmlDoc, "Pincode", "Pincode", objTdll.FNReadResource(StrMenuId & "_Pincode", strlang, "CAPTION"))
            LTXTResidential.Text = FnAsgnCaptn(xmlDoc, "Office Proof", "Residential", objTdll.FNReadResource(StrMenuId & "_Residential", strlang, "CAPTION"))
            LTXTMobile.Text = FnAsgnCaptn(xmlDoc, "Mobile No", "Mobile", objTdll.FNReadResource(StrMenuId & "_Mobile", strlang, "CAPTION"))
            LTXTFax.Text = FnAsgnCaptn(xmlDoc, "Fax No", "Fax", objTdll.FNReadResource(StrMenuId & "_Fax", strlang, "CAPTION"))
            LTXTEmail.Text = FnAsgnCaptn(xmlDoc, "Email ID", "Email", objTdll.FNReadResource(StrMenuId & "_Email", strlang, "CAPTION"))
            LTXTBank.Text = FnAsgnCaptn(xmlDoc, "Bank", "Bank", objTdll.FNReadResource(StrMenuId & "_Bank", strlang, "CAPTION"))
            LTXTBranch.Text = FnAsgnCaptn(xmlDoc, "Branch", "Branch", objTdll.FNReadResource(StrMenuId & "_Branch", strlang, "CAPTION"))
            LTXTAcctno.Text = FnAsgnCaptn(xmlDoc, "Account Number", "Account", objTdll.FNReadResource(StrMenuId & "_Account", strlang, "CAPTION"))
            LTXTProof.Text = FnAsgnCaptn(xmlDoc, "Office Proof No", "ProofID", objTdll.FNReadResource(StrMenuId & "_ProofID", strlang, "CAPTION"))
        Catch
            ' The bare Throw rethrows the original exception with its stack trace, so the caller
            ' sees the failure unchanged; every method here follows this pattern.
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' The declared return type is omitted, so the result is an Object that is never assigned and
    ''' is therefore Nothing. The action comes from ToolTxt and not from the Action parameter. The
    ''' audit row is written only when blnFrmShowMsg is False.
    ''' </summary>
    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            Dim StrMnuId, StrScrId, StrMnuPath, StrAccsRts As String
            ' These four positions of the hidden value are reused to rebuild the redirect query
            ' string.
            StrMnuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            StrMnuPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            StrAccsRts = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            ' ToolTxt is trimmed and compared case-sensitively, so "g" or any letter other than G,
            ' H or U does nothing: no audit and no state change.
            If ToolTxt.Value.Trim = "G" Then
                If blnFrmShowMsg = False Then
                    ' The audit call receives the menu id, today's date formatted with
                    ' Global_asax.DateFormat, and the action name "GetDraft".
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                End If
                ' With the tag "V", the action is deferred to another page. The letter is stored
                ' under the screen id plus "CALLED", and the tag becomes "G". State is saved to
                ' storage and session before the redirect, because the next request can read only
                ' what was saved.
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScrId & "CALLED", "G")
                    'Send for GetDraft
                    FnChangeColValues("evOprtnTag", "G")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        ' The query carries ACR, MID, SCR, MPT and SCRTYP, and child pages also
                        ' get CHILD=YES. With False as the second argument the response is not
                        ' ended, so this function returns normally after the redirect is set.
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAccsRts & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMnuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAccsRts & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMnuPath & "&SCRTYP=" & StrScrType, False)
                    End If

                Else
                    ' Otherwise the draft is fetched on this page. The tag is changed before
                    ' ProcGetDraftAction runs, and storage and session are saved after it.
                    FnChangeColValues("evOprtnTag", "G")
                    ProcGetDraftAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()

                End If

            ElseIf ToolTxt.Value.Trim = "H" Then
                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                End If
                ' History follows the same split as G: it defers through a redirect when the tag
                ' is "V" and runs in place otherwise.
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScrId & "CALLED", "H")
                    FnChangeColValues("evOprtnTag", "H")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAccsRts & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMnuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAccsRts & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMnuPath & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    ' The tag is set to "H" before ProcGetHistoryAction runs, so any read of
                    ' evOprtnTag during that call returns "H".
                    FnChangeColValues("evOprtnTag", "H")
                    'Pick from Hidden
                    ProcGetHistoryAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()

                End If
            ElseIf ToolTxt.Value.Trim = "U" Then
                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                End If
                ' The unauthorised action follows the same pattern, with letter "U" and audit name
                ' "GetUnauthorised".
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScrId & "CALLED", "U")
                    FnChangeColValues("evOprtnTag", "U")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAccsRts & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMnuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAccsRts & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMnuPath & "&SCRTYP=" & StrScrType, False)
                    End If

                Else
                    FnChangeColValues("evOprtnTag", "U")
                    'Pick from Hidden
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
    ''' Reads the posted txtGetIt value in upper case and validates it through FnGetItCommon with
    ''' the screen id, user id and job role. If that returns Nothing, focus goes back to txtGetIt
    ''' and nothing else happens. Like the toolbar function, it returns Nothing.
    ''' </summary>
    Private Function FnGetIt()
        Try
            Dim StrGetIt As String
            StrGetIt = Request.Form("txtGetIt").ToUpper() 'agreement number
            'CODE FOR VALIDATION OF AGREEMENT NUMBER 
            Dim colGetItVal As Collection
            colGetItVal = New Collection
            colGetItVal = objUIFunctions.FnGetItCommon(StrGetIt, FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), Session("evUsrId"), Session("evJobRole"))
            If IsNothing(colGetItVal) Then
                SetFocus("txtGetIt")
                Exit Function
            End If
            ' This session flag is set only after validation succeeds.
            Session("BtnTriggered") = "btnGetIt"
            Dim StrPageQryString As String
            ' HasValues is compared with -1, which is True as a VB integer.
            If colGetItVal("HasValues") = -1 Then
                ' The page's own hidden value is kept here and restored at the end of this branch,
                ' so the target's menu, screen, path and rights replace it only during the
                ' navigation setup.
                StrPageQryString = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = colGetItVal("MnuId") + "|"
                HdnPageQryStrVal.Value += colGetItVal("ScreenId") + "|"
                HdnPageQryStrVal.Value += colGetItVal("MenuPath") + "|"
                HdnPageQryStrVal.Value += colGetItVal("AccessRights")
                ' The session entry for the target screen is the acronym, type, mode and key
                ' fields joined by StrSeperator. For example, acronym A, type EV, mode M and keys
                ' K give A, sep, EV, sep, M, sep, K.
                Session(colGetItVal("ScreenId") & "CALLED") = colGetItVal("ScrAcronym") + StrSeperator
                Session(colGetItVal("ScreenId") & "CALLED") += colGetItVal("ScrType") + StrSeperator
                Session(colGetItVal("ScreenId") & "CALLED") += colGetItVal("Mode") + StrSeperator
                Session(colGetItVal("ScreenId") & "CALLED") += colGetItVal("KeyFields")
                Session(colGetItVal("ScreenId") & "PrntTlBarAXN") = colGetItVal("Mode")
                ' A SplitLength above 1 with screen type EV or N (compared in upper case)
                ' registers PageType as the "OpenNewWindow" startup script. EV also sets
                ' evScrType. Any other type, or a SplitLength of 1 or less, redirects to PageType.
                If colGetItVal("SplitLength") > 1 Then
                    If UCase(colGetItVal("ScrType")) = "EV" Then
                        Session("evScrType") = "EV"
                        RegisterStartupScript("OpenNewWindow", colGetItVal("PageType"))
                    ElseIf UCase(colGetItVal("ScrType")) = "N" Then
                        RegisterStartupScript("OpenNewWindow", colGetItVal("PageType"))
                    Else
                        Response.Redirect(colGetItVal("PageType"), False)
                    End If

                Else
                    Response.Redirect(colGetItVal("PageType"), False)
                End If
                HdnPageQryStrVal.Value = StrPageQryString
            End If


        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Scans every entry from 0 to UBound and updates each one whose NAME matches, not only the
    ''' first. ColnEntVar must already be set, because UBound is applied to it directly. A name with
    ''' no match leaves everything unchanged.
    ''' </summary>
    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Try
            Dim i, count As Integer
            Dim StrSPlValue As Object
            count = UBound(ColnEntVar)
            For i = 0 To count
                If ColnEntVar(i)("NAME") = ItemName Then
                    StrSPlValue = ColnEntVar(i)("INNERTEXT")
                    ' Collection values cannot be replaced in place, so INNERTEXT is removed and
                    ' then added again under the same key. Keyed reads such as FnRtnColValue are
                    ' unaffected.
                    ColnEntVar(i).Remove("INNERTEXT")
                    If Append = True Then
                        ' With Append, the old text is extended rather than replaced: "AB" with
                        ' ItemValue "C" becomes "ABC".
                        ColnEntVar(i).Add(StrSPlValue + ItemValue, "INNERTEXT")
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
    ''' Returns the INNERTEXT of the first entry whose NAME matches. It returns "" when nothing
    ''' matches or when ColnEntVar is Nothing.
    ''' </summary>
    Public Function FnRtnColValue(ByVal ItemName As String) As String
        Try
            Dim i, count As Integer
            FnRtnColValue = ""
            If Not IsNothing(ColnEntVar) Then
                count = UBound(ColnEntVar)
                For i = 0 To count
                    If ColnEntVar(i)("NAME") = ItemName Then
                        FnRtnColValue = ColnEntVar(i)("INNERTEXT")
                        Exit Function
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Try
            Dim XDoc As New XmlDocument
            ' With no resolver, loading the string does not fetch external DTDs or entities.
            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(StrXML)
            Dim XnMsgSet As XmlNode
            Dim IntMsgCnt As Integer
            ' The root element must be ERRMSG; otherwise XnMsgSet is Nothing and the next line
            ' throws. MsgType names a child of that root, in any case. The result is False when nothing
            ' matches, because the return value is set only on a match.
            XnMsgSet = XDoc.SelectSingleNode("ERRMSG")
            ' translate upper-cases only the ASCII letters of each child element's name before
            ' comparing. For example, MsgType "warn" matches <Warn> or <WARN> directly under
            ' ERRMSG, but not a deeper element.
            IntMsgCnt = XnMsgSet.SelectNodes("*[translate(name(), 'abcdefghijklmnopqrstuvwxyz', 'ABCDEFGHIJKLMNOPQRSTUVWXYZ') = '" & UCase(MsgType) & "']").Count
            If IntMsgCnt > 0 Then
                FnIsMsgTypeExist = True
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns its results through the three ByRef strings, not through the return value. Each
    ''' string is the text of the BTNTYPE, DEFFOCUS or DEFEVENT child under ERRMSG/MSGBOXSET. Item
    ''' returns the first child element with that name. If ERRMSG, MSGBOXSET or any of the three
    ''' children is absent, the lookup yields Nothing, and the exception that follows is rethrown.
    ''' </summary>
    Private Function FnMsgBoxSettings(ByVal XDoc As XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Try
            Dim XnMsgBoxSet As XmlElement
            XnMsgBoxSet = XDoc.SelectSingleNode("ERRMSG").Item("MSGBOXSET")
            StrBtnType = XnMsgBoxSet.Item("BTNTYPE").InnerText
            StrDefFocus = XnMsgBoxSet.Item("DEFFOCUS").InnerText
            StrDefEvent = XnMsgBoxSet.Item("DEFEVENT").InnerText
            XnMsgBoxSet = Nothing
        Catch
            Throw
        End Try
    End Function

End Class
