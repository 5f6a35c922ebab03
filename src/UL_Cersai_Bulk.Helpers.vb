Imports System.Xml
Imports System.Xml.XPath
Imports System.Security.Cryptography
Imports System.Web.Security
Imports System.Web.UI
Imports System.Web.UI.HtmlControls

Partial Public Class UL_Cersai_Bulk
    Inherits System.Web.UI.Page

#Region " DECLARATIONS "


    '############################################################################
    '####   USAGES :Strseperator helpful in setting the menuid,  screenid, path,
    '####           parameter values for redirect of the page to respective pages
    '############################################################################

    '#############################################################################
    '####   USAGES: Variable for language , By this all resource read through.
    '#############################################################################

    '#############################################################################
    '####   USAGES: This is error string stored the error messages before delivered
    '####           to the messageBox function
    '#############################################################################


    '#############################################################################
    '####   Variable for Audti Trail, Used for Component FnClear,FnRetrieve,
    '####   FnAuthorize,FnUnAuthorize , In Get Drafting.
    '#############################################################################

    '#############################################################################
    '####   Variable for Pass Entire Collection Variable
    '####   From Sub Class to Base Class.
    '#############################################################################


    '#############################################################################
    '####   USAGES :Using this ScrType Variable we are going to current screen type 
    '####           EV/N/IW
    '####    OpScreenPage Values and reoriented to stop editing
    '####            EV - Events are enabled and user can not change the values(Display Mode)
    '####            N -  Events are disable and user can change the values(New , Edit mode)
    '####            IW - Events disable and user can not change the values
    '#############################################################################

    '#############################################################################
    '####   USAGES : Used for checking whether the child page available in current page
    '####     If it is true stop removing the child page item from the item collection
    '####     otherwise remove the chils page item from item collection
    '#############################################################################


    '#############################################################################
    '####   Variable for getting Menu path,ScreenId ,MenuId,Accessrights.
    '#############################################################################


    '#############################################################################
    '####   Variable to know whether it has Child Pages or not.
    '#############################################################################




    '#############################################################################
    '####   Variable for Child Pages Additional Page Name
    '#############################################################################


#End Region

#Region " FnGHUToolBarAction "

    '#############################################################################
    '####   FUNCTION       :   This Function is called by the Sub FnEventsBuildTB(execution
    '####                       from base page)  & Common Functions like FnAuthorise,
    '####                       FnHistory,Fn GetDraft, FnUnAuthorise.
    '####  USAGES           :   This Function is used to Reading the UI Variable Values &
    '####                       Passing values to the function for setting values to the
    '####                       structure.
    '#############################################################################
    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            Dim StrMenuId As String
            Dim StrScrId As String
            Dim StrMnuPathVal As String
            Dim StrAccRights As String

            ' HdnPageQryStrVal holds "menu|screen|path|rights". Positions 1 to 4 are read back
            ' here, so "M10|S20|P|R" gives menu "M10" and screen "S20".
            StrMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)

            '#### Also ViewState has " HdnScrType It kept before it Assigned to ScrType Variable
            StrMnuPathVal = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            StrAccRights = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            ' ToolTxt picks the mode: G for draft, H for history, U for unauthorised. Any other
            ' value does nothing.
            If ToolTxt.Value.Trim = "G" Then
                '#### The Below is common code for Plugin Initiated and ToolBar Initiated Get History
                '#### So we are checking the item has value or not that reason we are checking the 
                If Not blnFrmShowMsg Then
                    ' This is skipped when blnFrmShowMsg is True, so calls from the message path
                    ' write no audit entry.
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                End If
                ' In view mode ("V") the record is passed to StrAddPageName. The mode is stored,
                ' the collection is saved, and the browser is sent there instead of loading data
                ' here.
                If FnRtnColValue("evOprtnTag") = "V" Then
                    ' The key is the screen id plus "CALLED". FnGetIt stores a separator-joined
                    ' string under the same key, but here it is a single letter.
                    Session.Add(StrScrId & "CALLED", "G")
                    ' This is set before the store calls, so they see G, not V, in the collection.
                    FnChangeColValues("evOprtnTag", "G")

                    '#### During Get History..Entire Collection Variable Assign into the 
                    '#### Corresponding DataSet  by calling the function 
                    AsgnEntColintoStorage()

                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        ' Passing False lets the request keep running instead of aborting the
                        ' thread, so the Exit Function below is what stops further work.
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMnuPathVal & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMnuPathVal & "&SCRTYP=" & StrScrType, False)
                    End If
                    Exit Function

                Else


                    ' Outside view mode the data is loaded on this page. The tag is set before
                    ' ProcGetDraftAction, so the load runs with G already in the collection.
                    FnChangeColValues("evOprtnTag", "G")
                    '#### Retrieved Data is assigned to 2 Data set
                    '#### With CurrentRow Am filling the IClass value
                    ProcGetDraftAction()

                    '#### Retrieved Data is assigned to 2 Data set
                    '#### With CurrentRow Am filling the IClass value
                    AsgnEntColintoStorage()

                    AsgnDsfldsintoSession()


                End If

            ElseIf ToolTxt.Value.Trim = "H" Then
                If Not blnFrmShowMsg Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                End If

                '#### The Below is common code for Plugin Initiated and ToolBar Initiated Get History
                '#### So we are checking the item has value or not that reason we are checking the 
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScrId & "CALLED", "H")
                    FnChangeColValues("evOprtnTag", "H")
                    '#### During Get History..Entire Collection Variable Assign into the 
                    '#### Corresponding DataSet  by calling the function 
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMnuPathVal & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMnuPathVal & "&SCRTYP=" & StrScrType, False)
                    End If
                    Exit Function
                Else


                    ' This is set before ProcGetHistoryAction for the same reason as the G branch.
                    FnChangeColValues("evOprtnTag", "H")

                    '#### Retrieved Data is assigned to 2 Data set
                    '#### With CurrentRow Am filling the IClass value
                    ProcGetHistoryAction()
                    '#### Retrieved Data is assigned to 2 Data set
                    '#### With CurrentRow Am filling the IClass value
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()

                End If


                '#### Function is Called for GetUnAuthorized Action 
            ElseIf ToolTxt.Value.Trim = "U" Then
                '#### The Below is common code for Plugin Initiated and ToolBar Initiated Get History
                '#### So we are checking the item has value or not that reason we are checking the 
                If Not blnFrmShowMsg Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                End If

                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScrId & "CALLED", "U")
                    FnChangeColValues("evOprtnTag", "U")
                    '#### During Get History..Entire Collection Variable Assign into the 
                    '#### Corresponding DataSet  by calling the function 
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMnuPathVal & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMnuPathVal & "&SCRTYP=" & StrScrType, False)
                    End If
                    Exit Function
                Else


                    ' This is set before ProcGetUnauthorised for the same reason as the G branch.
                    FnChangeColValues("evOprtnTag", "U")
                    '#### Retrieved Data is assigned to 2 Data set
                    '#### With CurrentRow Am filling the IClass value
                    ProcGetUnauthorised()

                    '#### Retrieved Data is assigned to 2 Data set
                    '#### With CurrentRow Am filling the IClass value
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()

                End If

            End If

        Catch
            ' Throw with no argument rethrows the error and keeps its stack trace.
            Throw
        End Try

    End Function


#End Region

    Private Function FnGetIt()
        Try
            Dim StrJustGetIt As String
            Dim StrPrevPageQryVal As String
            Dim LobjGetIt As Collection

            '################### Getting Values From  Get It TextBox #################
            StrJustGetIt = Request.Form("txtGetIt").ToUpper()
            LobjGetIt = New Collection()
            ' The code is upper-cased before this call, so typed case makes no difference to what
            ' is passed on.
            LobjGetIt = objUIFunctions.FnGetItCommon(StrJustGetIt, FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), Session("evUsrId"), Session("evJobRole"))
            ' If the lookup returns Nothing, the user stays on this page with focus back in the
            ' box, and no session item or hidden value is touched.
            If IsNothing(LobjGetIt) Then
                SetFocus("txtGetIt")
                Exit Function
            End If
            Session("BtnTriggered") = "btnGetIt"

            ' -1 is how VB stores True, so this branch runs when the lookup found a target.
            ' HdnPageQryStrVal is switched to the target's menu|screen|path|rights for the jump
            ' and put back at the end, so this page keeps its own values.
            If LobjGetIt("HasValues") = -1 Then
                '#### Concate the hidden value based on the Parent, Child Condition.
                StrPrevPageQryVal = HdnPageQryStrVal.Value

                '#### Menu Id To be Assgned from Next Page Details  

                '#### When Redirect the Pages the Both Value and Text concatenate with "|"
                '#### So fn Barring the Values before changing the IClass, IcValue Values 
                HdnPageQryStrVal.Value = LobjGetIt("MnuId") + "|"

                '#### Screen Id, Screen Path To be Assgned from Next Page Details 
                HdnPageQryStrVal.Value += LobjGetIt("ScreenId") + "|"
                HdnPageQryStrVal.Value += LobjGetIt("MenuPath") + "|"


                '#### Accessrights To be Assgned from Next Page Details  
                HdnPageQryStrVal.Value += LobjGetIt("AccessRights")


                '#### Storing the called OnClick Function Name for that screen
                '#### ScreenId +(CALLSCRCLICK) As OnClick Function Value for each Screen
                Session(LobjGetIt("ScreenId") & "CALLED") = LobjGetIt("ScrAcronym") + StrSeperator
                ' Session "<screen>CALLED" ends up as acronym, type, mode and key fields in that
                ' order, joined by StrSeperator.
                Session(LobjGetIt("ScreenId") & "CALLED") += LobjGetIt("ScrType") + StrSeperator
                Session(LobjGetIt("ScreenId") & "CALLED") += LobjGetIt("Mode") + StrSeperator
                Session(LobjGetIt("ScreenId") & "CALLED") += LobjGetIt("KeyFields")


                '#### Unique Word for Parent Screen Print Toolbar
                '#### So Parent Screen Print Toolbar Action Function Name Store as Item.
                Session(LobjGetIt("ScreenId") & "PrntTlBarAXN") = LobjGetIt("Mode")

                ' ScrType chooses between a new window and a redirect only when SplitLength is
                ' above 1. Otherwise the code always redirects.
                If LobjGetIt("SplitLength") > 1 Then
                    Select Case UCase(LobjGetIt("ScrType"))
                        ' EV also sets Session evScrType. N opens the window without setting it.
                        Case "EV"
                            Session("evScrType") = "EV"
                            ' Here PageType is emitted as the startup script itself, while the
                            ' redirects use it as a URL. A second registration under the same key
                            ' in one request is ignored.
                            RegisterStartupScript("OpenNewWindow", LobjGetIt("PageType"))
                        Case "N"
                            RegisterStartupScript("OpenNewWindow", LobjGetIt("PageType"))
                        Case Else
                            ' Redirecting with False lets execution reach the restore below.
                            Response.Redirect(LobjGetIt("PageType"), False)

                    End Select
                Else
                    Response.Redirect(LobjGetIt("PageType"), False)
                End If
                ' This puts back this page's own hidden value once the jump has been set up.
                HdnPageQryStrVal.Value = StrPrevPageQryVal

            End If
        Catch
            Throw
        End Try
    End Function
#Region " Child Page Component Common Variables And Functions "

#Region " FnChangeColValues - Common Function "
    '#############################################################################
    '####   CREATION DATE :   02 MARCH 2010
    '####   USAGE         :   Using this Generic Function, we can change/Add any
    '####                     value for the Objects in Collection Value
    '#############################################################################

    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        ' ColnEntVar must be set, because unlike FnRtnColValue there is no Nothing check. Every
        ' entry whose NAME matches is updated, not only the first.
        Try
            Dim StrItemVal As Object
            Dim IntUBound As Integer
            Dim IntCounter As Integer

            IntUBound = UBound(ColnEntVar)
            For IntCounter = 0 To IntUBound
                If ColnEntVar(IntCounter).Item("NAME") = ItemName Then
                    StrItemVal = ColnEntVar(IntCounter).Item("INNERTEXT")
                    ' A VB Collection item cannot be reassigned by key, so INNERTEXT is removed
                    ' and added again. The keyed lookup still finds it.
                    ColnEntVar(IntCounter).Remove("INNERTEXT")
                    If Append Then
                        ' Append joins the old and new text, so "AB" followed by "C" gives "ABC".
                        ColnEntVar(IntCounter).Add(StrItemVal + ItemValue, "INNERTEXT")
                    Else
                        ColnEntVar(IntCounter).Add(ItemValue, "INNERTEXT")
                    End If

                End If
            Next


        Catch
            Throw
        End Try

    End Function
#End Region

#Region " FnRtnColValue - Common Function "
    '#############################################################################
    '####   CREATION DATE :   02 MARCH 2010
    '####   USAGE         :   Using this Generic Function, we can Return any Item's 
    '####                     value of the Collection Value
    '#############################################################################

    Public Function FnRtnColValue(ByVal ItemName As String) As String
        Try
            Dim IntUBound As Integer
            Dim IntCounter As Integer
            ' This returns "" when the array is Nothing or no NAME matches. The first match wins.
            FnRtnColValue = ""
            If Not IsNothing(ColnEntVar) Then
                IntUBound = UBound(ColnEntVar)
                For IntCounter = 0 To IntUBound
                    If ColnEntVar(IntCounter).Item("NAME") = ItemName Then
                        FnRtnColValue = ColnEntVar(IntCounter).Item("INNERTEXT")
                        Exit For
                    End If
                Next
            End If


        Catch
            Throw
        End Try

    End Function
#End Region

#End Region
#Region "FnIsMsgTypeExist"
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '+
    '+   Created date: 03/jan/2006
    '+   Usage : It will check whether the given msg type is exist in the msg xml string

    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        ' Element names are compared with the type regardless of case.
        ' The root must be ERRMSG, or oNode is Nothing and the count call throws. Only direct
        ' children of ERRMSG are counted, and the result stays False when there are none.
        Try
            Dim MsgCount As Integer
            Dim oDom As XmlDocument
            Dim oNode As XmlNode
            oDom = New XmlDocument
            oDom.LoadXml(StrXML)
            oNode = oDom.SelectSingleNode("ERRMSG")

            MsgCount = oNode.SelectNodes("*[translate(name(), 'abcdefghijklmnopqrstuvwxyz', 'ABCDEFGHIJKLMNOPQRSTUVWXYZ') = '" & UCase(MsgType) & "']").Count
            If MsgCount > 0 Then
                FnIsMsgTypeExist = True
            End If
        Catch
            Throw
        End Try
    End Function


    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '+
    '+   Created date: 15/jan/2006
    '+   Usage : This function will set the title-btntype,deffocus,def event values
    '+          which contains in xml 
    'Modified Dt        : 20-Feb-2007
    'Modified Purpose   -I have passed the xmldocument object instead of xml string
    'because  xml object is already created for msgbox setting node check.
    'So i avoided again creating of object here
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Private Function FnMsgBoxSettings(ByVal XDoc As XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        ' This needs ERRMSG/MSGBOXSET with BTNTYPE, DEFFOCUS and DEFEVENT children, and a missing
        ' one makes its read throw. The values come back through the ByRef arguments.
        Try
            Dim NdMsgBox As XmlElement


            NdMsgBox = XDoc.SelectSingleNode("ERRMSG")("MSGBOXSET")
            StrBtnType = NdMsgBox("BTNTYPE").InnerText
            StrDefFocus = NdMsgBox("DEFFOCUS").InnerText
            StrDefEvent = NdMsgBox("DEFEVENT").InnerText
            NdMsgBox = Nothing
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "FnShowMsgPage"
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '+
    '+   Created date: 09/jan/2006
    '+   Usage : This function will build the script for dispmsg function call which is
    '            defined in Alert.js

    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++

    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        ' StrRtnErrMsg must be XML rooted at ERRMSG. A MSGBOXSET node overrides the defaults that
        ' Action would otherwise choose below.
        Try

            Dim StrEnableType As String
            Dim StrBtnType As String
            Dim StrDefEvent As String
            Dim StrDefFocus As String
            Dim StrScripts As String
            ' This local hides the class field of the same name, so assigning it here never
            ' changes the field.
            Dim StrScrType As String

            Dim oDom As XmlDocument
            Dim oNode As XmlNode

            oDom = New XmlDocument
            oDom.LoadXml(StrRtnErrMsg)
            oNode = oDom.SelectSingleNode("ERRMSG")

            'FnMsgBoxSettings call
            If oNode.SelectNodes("MSGBOXSET").Count > 0 Then
                ' StrEnableType is passed in the button-type slot, so BTNTYPE from the XML becomes
                ' the enable type and StrBtnType stays unset.
                FnMsgBoxSettings(oDom, StrEnableType, StrDefFocus, StrDefEvent)
            Else
                ' An Action not listed here leaves the three settings unset, and VB then
                ' concatenates them into the script as empty strings.
                Select Case Action
                    Case "F", "V", "D" 'MsgBoxOk- row will be disable & focus  will be main.aspx(pro bs page)
                        'MsgBoxOk- row will be disable & focus  will be main.aspx(pro bs page)
                        StrEnableType = "ok"
                        StrDefFocus = "ok"
                        StrDefEvent = "ok"

                    Case "N", "M", "R", "H", "G", "U", "PB", "Z", "AP", "P"
                        StrEnableType = "ok"
                        StrDefFocus = "ok"
                        StrDefEvent = "ok"

                    Case "C", "A", "E"
                        ' When business-rule exceptions are present, the P038 resource text is
                        ' appended to MSGVALUE and a yes/no prompt is shown, with focus on yes and
                        ' no as the default event.
                        If FnIsMsgTypeExist(StrRtnErrMsg, UCase("BRExceptions")) Then
                            StrRtnErrMsg = FnSetTagValue(StrRtnErrMsg, "MSGVALUE", objTdll.FNReadResource("P038", strlang, "MSG"))
                            StrEnableType = "yesno"
                            StrDefFocus = "yes"
                            StrDefEvent = "no"
                        Else
                            StrEnableType = "ok"
                            StrDefFocus = "ok"
                            StrDefEvent = "ok"
                        End If

                    Case "CN"
                        ' Only CN with child pages sets a button label, taken from resource P039.
                        If blnHasChildPage Then
                            StrBtnType = objTdll.FNReadResource("P039", strlang, "MSG")
                            StrEnableType = "yesno"
                            StrDefFocus = "yes"
                            StrDefEvent = "yes"
                        Else
                            StrEnableType = "ok"
                            StrDefFocus = "ok"
                            StrDefEvent = "ok"
                        End If

                End Select
            End If
            ' For E with an empty MSGVALUE no message is shown. The data is reloaded and the
            ' function returns before any script or ViewState write.
            If Action = "E" And (FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "") Then
                FnRetriveFromDs()
                Exit Function
            Else
                StrScripts = "<SCRIPT language='javascript'>FnDispMsg('" & HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) & "','','','" & StrEnableType & "', 'Alert',true,'" & StrDefFocus & "','" & StrDefEvent & "','" & HttpUtility.JavaScriptStringEncode(StrBtnType) & "');"
            End If

            ' AfterTbAction Case-Post/Authorize/Reject/Delete/Unauthorize/Confirm
            If AfterTbAction And (FnIsMsgTypeExist(StrRtnErrMsg, UCase("Process"))) Then
                ' This is reached only after a toolbar action whose message has a Process node. VB
                ' compares Nothing equal to "", so an empty ScrType in ViewState also falls back
                ' to Y or N from blnHasChildPage.
                If Me.ViewState.Item("ScrType") <> Nothing Then
                    StrScrType = Me.ViewState.Item("ScrType")
                Else
                    If blnHasChildPage Then
                        StrScrType = "Y"
                    Else
                        StrScrType = "N"
                    End If
                End If
                HdnScrType.Value = Trim(StrScrType)
                StrScripts = StrScripts & "FnAfterTBaction('" & Trim(StrScrType) & "');"
            ElseIf FnIsMsgTypeExist(StrRtnErrMsg, UCase("Validations")) Then
                ' For Validations messages, the previous toolbar action is restored from ViewState
                ' and the toolbar is rebuilt for the screen type.
                ToolTxt.Value = Me.ViewState.Item("PreTBAction")

                If Me.ViewState.Item("ScrType") <> Nothing Then
                    StrScrType = Me.ViewState.Item("ScrType")
                Else
                    If blnHasChildPage Then
                        StrScrType = "Y"
                    Else
                        StrScrType = "N"
                    End If
                End If
                HdnScrType.Value = Trim(StrScrType)
                StrScripts = StrScripts & "objTB.Build('" & Trim(StrScrType) & "');objTB.fnChangeTBBtn('" & Trim(StrScrType) & "');"


            End If
            StrScripts = StrScripts & "</SCRIPT>"

            ' The "ErrorMsg" key registers one message script per request, and a second
            ' registration under it is ignored.
            RegisterStartupScript("ErrorMsg", StrScripts)

            ' The message is kept in ViewState so its text, including any P038 addition, is still
            ' there on the next postback.
            Me.ViewState.Item("StrRtnErrMsg") = StrRtnErrMsg

        Catch
            Throw
        End Try
    End Function

#End Region


#Region "FnSetValueToTag"
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '+
    '+   Created date: 10/jan/2006
    '+   Usage : This function will set passed value to existing value in given Tag(in given Xml string)
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        ' The first TagName element gets the current MSGVALUE content plus value, whatever TagName
        ' is. It is only called here with MSGVALUE, so it appends: "Rule broken" plus " Continue?"
        ' gives "Rule broken Continue?". The value is set as InnerXml, so markup in it is parsed.
        ' TagName must exist, or Item(0) is Nothing and the set throws.
        Try
            Dim xmlRes As XmlDocument
            Dim SetNode As XmlElement

            xmlRes = New XmlDocument
            xmlRes.LoadXml(XMLStr)
            SetNode = xmlRes.GetElementsByTagName(TagName).Item(0)
            SetNode.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") & value
            Return xmlRes.InnerXml
        Catch
            Throw
        End Try

    End Function
#End Region

#Region "FnGetTagValue"
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '+
    '+   Created date: 10/jan/2006
    '+   Usage : This function will return existing value in given Tag(in given Xml string)
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++

    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        ' This takes the first element of that name anywhere in the document and returns its
        ' InnerXml with markup included, or "" when there is none.
        Try
            Dim objXDoc As XmlDocument
            Dim objNodeList As XmlNodeList

            objXDoc = New XmlDocument
            objXDoc.LoadXml(Str)
            objNodeList = objXDoc.GetElementsByTagName(TagName)
            If objNodeList.Count > 0 Then
                FnGetTagValue = objNodeList(0).InnerXml
            Else
                FnGetTagValue = ""
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "FnRetPageHdnVal"

    '****************************************************************************
    '*	Created Dt          :	01-Feb-2007
    '*	Usage               :	This function is used to get the values from Page Hdn passed
    '
    '*****************************************************************************
    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        ' The index is 1-based: 1 is menu, 2 screen, 3 path, 4 rights. The ReDim array is replaced
        ' by the one Split returns.
        Try
            Dim strVal() As String
            ReDim strVal(4)
            strVal = Split(Value, "|")
            ' Asking for more parts than exist returns "", so "M|S" gives "" for 3 and "S" for 2.
            If strVal.Length < ForMenuOrScreenOrPathOrRights Then
                FnRetPageHdnVal = ""
            Else
                FnRetPageHdnVal = strVal(ForMenuOrScreenOrPathOrRights - 1)
            End If
        Catch
            Throw
        End Try

    End Function
#End Region

#Region "FnGetUnAuthorizedId"
    '******************************************************************************
    '* PURPOSE           :   This Function will call the UIFunctions Get Unauthorized 
    '                       Id Common Function , And Returns UnAuthorized Id for Tag
    '* USAGES            :   Usage Reading the UnAuthorized Values for Tagging the Hlink
    '******************************************************************************
    Private Function FnGetUnAuthorizedId(ByVal MenuId As String, ByVal KeyFields As String)
        Try
            Dim LstrRtnVal() As String
            Dim StrUnqSmId As String
            ' The ReDim array is replaced by whatever FnGetUnAuthorizedId returns, and the
            ' session's UNQID is passed as the key.
            ReDim LstrRtnVal(2)
            StrUnqSmId = Session("UNQID")
            LstrRtnVal = objUIFunctions.FnGetUnAuthorizedId(StrUnqSmId, MenuId, KeyFields)
            Return LstrRtnVal

        Catch
            Throw
        End Try
    End Function

#End Region

End Class
