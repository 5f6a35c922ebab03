Imports System.Data
Partial Public Class UL_DepreciationTransfer_Add
    Inherits System.Web.UI.Page



#Region "Private Sub Procedures"

    ''' <summary>
    ''' Fills ColnEntVar with 24 two-entry collections. Each one keeps a value under the key
    ''' "INNERTEXT" and the variable's name under "NAME". Values come from Session, from fields 1, 2
    ''' and 4 of HdnPageQryStrVal, or from fixed literals. GetEntColFrmStorage also calls this when
    ''' no stored copy exists for the screen.
    ''' </summary>
    Private Sub procInitEntVar()
        'called from page load
        Try
            ' The bound is inclusive, so the array gets 24 slots (0 to 23). Adding another entry
            ' means raising this constant; otherwise assigning the new index throws
            ' IndexOutOfRangeException.
            Const intNoOfEntVar As Integer = 23 ' upper bound of the session variables for generating audit trail
            ' ReDim without Preserve drops any collections ColnEntVar held before, so every call
            ' rebuilds the whole set from current Session and hidden-field values.
            ReDim ColnEntVar(intNoOfEntVar)

            'collection of UserId
            ColnEntVar(0) = New Collection
            ' The keys "INNERTEXT" and "NAME" must be unique within one collection. Adding the
            ' same key twice to a Collection raises an exception, which the Catch rethrows.
            ColnEntVar(0).Add(Session("evUsrId"), "INNERTEXT")
            ColnEntVar(0).Add("evUsrId", "NAME")

            'collection of Userlevel
            ColnEntVar(1) = New Collection
            ColnEntVar(1).Add(Session("evJobRole"), "INNERTEXT")
            ColnEntVar(1).Add("evJobRole", "NAME")

            'collection of LoggedIn Date
            ColnEntVar(2) = New Collection
            ColnEntVar(2).Add(Session("evLogDt"), "INNERTEXT")
            ColnEntVar(2).Add("evLogDt", "NAME")

            'collection of LoggedIn time
            ColnEntVar(3) = New Collection
            ColnEntVar(3).Add(Session("evLogTime"), "INNERTEXT")
            ColnEntVar(3).Add("evLogTime", "NAME")

            'collection of MenuId 
            ColnEntVar(4) = New Collection
            ' HdnPageQryStrVal holds pipe-separated fields in the order menu id, screen id, menu
            ' path and access rights, the same layout ProcBtnUp builds. So position 1 here is the
            ' menu id, 2 is the screen id and 4 is the access rights.
            ColnEntVar(4).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), "INNERTEXT")
            ColnEntVar(4).Add("evMnuId", "NAME")

            'collection of ScreenId
            ColnEntVar(5) = New Collection
            ColnEntVar(5).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), "INNERTEXT")
            ColnEntVar(5).Add("evScrId", "NAME")

            'collection of Operation Tag 
            ColnEntVar(6) = New Collection
            ' The operation tag starts as the literal "Z". Entries 7, 8, 18, 19 and 21 to 23 start
            ' as empty strings, and nothing in this file changes any of them.
            ColnEntVar(6).Add("Z", "INNERTEXT")
            ColnEntVar(6).Add("evOprtnTag", "NAME")

            'collection of Record Status 
            ColnEntVar(7) = New Collection
            ColnEntVar(7).Add("", "INNERTEXT")
            ColnEntVar(7).Add("evRecStatus", "NAME")

            'collection of Task Name 
            ColnEntVar(8) = New Collection
            ColnEntVar(8).Add("", "INNERTEXT")
            ColnEntVar(8).Add("evTaskName", "NAME")

            'collection of bRANCH ID
            ColnEntVar(9) = New Collection
            ColnEntVar(9).Add(Session("evBrId"), "INNERTEXT")
            ColnEntVar(9).Add("evBrId", "NAME")

            'collection of bRANCH Name
            ColnEntVar(10) = New Collection
            ColnEntVar(10).Add(Session("evBrName"), "INNERTEXT")
            ColnEntVar(10).Add("evBrName", "NAME")

            'collection of BUSINESS date 
            ColnEntVar(11) = New Collection
            ColnEntVar(11).Add(Session("evBusnsDt"), "INNERTEXT")
            ColnEntVar(11).Add("evBusnsDt", "NAME")

            'collection of Currency 
            ColnEntVar(12) = New Collection
            ColnEntVar(12).Add(Session("evBrCyId"), "INNERTEXT")
            ColnEntVar(12).Add("evBrCyId", "NAME")

            'collection of Default Language 
            ColnEntVar(13) = New Collection
            ColnEntVar(13).Add(Session("evBrDefLangId"), "INNERTEXT")
            ColnEntVar(13).Add("evBrDefLangId", "NAME")

            'collection of ACCESS Rights 
            ColnEntVar(14) = New Collection
            ColnEntVar(14).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 4), "INNERTEXT")
            ColnEntVar(14).Add("evAccessRights", "NAME")

            'collection of Parameter Date 
            ColnEntVar(15) = New Collection
            ColnEntVar(15).Add(Session("evDateTime"), "INNERTEXT")
            ColnEntVar(15).Add("evDateTime", "NAME")

            'collection of User Language 
            ColnEntVar(16) = New Collection
            ColnEntVar(16).Add(Session("evUsrBrwLang"), "INNERTEXT")
            ColnEntVar(16).Add("evUsrBrwLang", "NAME")

            'collection of Generating Unique ID 
            ColnEntVar(17) = New Collection
            ' The ASP.NET session id is stored as the unique id, so it stays the same for every
            ' request in one browser session.
            ColnEntVar(17).Add(Session.SessionID, "INNERTEXT")
            ColnEntVar(17).Add("evGenUniqueID", "NAME")

            'collection of Generating OM Separator Values
            ColnEntVar(18) = New Collection
            ColnEntVar(18).Add("", "INNERTEXT")
            ColnEntVar(18).Add("evOMSplValue", "NAME")

            'collection of Generating OM  Session Values
            ColnEntVar(19) = New Collection
            ColnEntVar(19).Add("", "INNERTEXT")
            ColnEntVar(19).Add("evOMSessionValue", "NAME")

            'collection of  Company Name 
            ColnEntVar(20) = New Collection
            ColnEntVar(20).Add(Session("evCmpName"), "INNERTEXT")
            ColnEntVar(20).Add("evCmpName", "NAME")

            'collection of Modified Status
            ColnEntVar(21) = New Collection
            ColnEntVar(21).Add("", "INNERTEXT")
            ColnEntVar(21).Add("evRecModifiedStatus", "NAME")

            'collection of Modified By
            ColnEntVar(22) = New Collection
            ColnEntVar(22).Add("", "INNERTEXT")
            ColnEntVar(22).Add("evModifiedBy", "NAME")

            'collection of Modified Date
            ColnEntVar(23) = New Collection
            ColnEntVar(23).Add("", "INNERTEXT")
            ColnEntVar(23).Add("evModifiedDate", "NAME")

        Catch ex As Exception
            ' A bare Throw rethrows the original exception with its stack trace. The Try/Catch
            ' therefore adds no handling, and every failure reaches the caller unchanged.
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' Fetches the upper-menu row for the current menu and screen, builds the target URL from it
    ''' and registers a startup script. That script calls the client function FnLinkUp, which does
    ''' the navigation in the browser.
    ''' </summary>
    Private Sub ProcBtnUp()
        'to go to the immediate Upper Menu
        Dim dsLnk As DataSet
        Dim strnxtLnk As String
        Dim strParams As String
        Dim strnxtLnkTop As String
        Dim scriptString As String
        Dim strSaveHdnHlpTxt As String

        Try
            dsLnk = New DataSet
            ' The first argument joins screen id, user id and the current time of day. For
            ' example, "S01", "u1" and "10:15:30.1234567" give "S01u110:15:30.1234567", so the
            ' string changes on each call.
            dsLnk = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, _
                      FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            ' When the call returns no tables, no script is registered and the page stays as it
            ' is. When the first table has no rows, Rows(0) raises an exception, which is
            ' rethrown.
            If dsLnk.Tables.Count > 0 Then
                With dsLnk.Tables(0).Rows(0)
                    strSaveHdnHlpTxt = HdnPageQryStrVal.Value
                    HdnPageQryStrVal.Value = FnChkDBNull(.Item("MId").Trim, "String") + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("ScrId").Trim, "String") + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("MenuPath").Trim, "String") + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("AccessRights").Trim, "String")
                    strnxtLnk = FnChkDBNull(.Item("link").Trim, "String")
                    strParams = FnChkDBNull(.Item("MnuType").Trim, "String")
                    ' A menu type of "M" uses the link as it is. Any other type gets query
                    ' parameters. For example, link "X.aspx", MId "10", ScrId "20", MenuPath "A>B"
                    ' and AccessRights "RW" give "X.aspx?ACR=RW&MID=10&SCR=20&MPT=A>B".
                    If strParams = "M" Then
                        strnxtLnkTop = strnxtLnk
                    Else
                        strnxtLnkTop = strnxtLnk & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                    End If
                    HdnPageQryStrVal.Value = strSaveHdnHlpTxt
                End With
                ' The URL is placed inside single quotes in the script text.
                ' Page.RegisterStartupScript ignores a second script with the same key ("UpMenu")
                ' in the same request, and the script runs when the browser loads the response.
                scriptString = "<SCRIPT language='javascript'>FnLinkUp('" & strnxtLnkTop & "')</SCRIPT>"
                RegisterStartupScript("UpMenu", scriptString)
            End If
        Catch ex As Exception
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Follows the same steps as ProcBtnUp but asks FnGetTopMenuDetl for the top menu. A change to
    ''' how the URL or hidden value is built has to be made in both methods.
    ''' </summary>
    Private Sub ProcBtnClose()
        'to go to the "TOP" menu
        Dim dsLnk As DataSet
        Dim strnxtLnk As String
        Dim strParams As String
        Dim strnxtLnkTop As String
        Dim scriptString As String
        Dim strSaveHdnHlpTxt As String

        Try
            dsLnk = New DataSet
            dsLnk = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            If dsLnk.Tables.Count > 0 Then
                With dsLnk.Tables(0).Rows(0)
                    strSaveHdnHlpTxt = HdnPageQryStrVal.Value
                    HdnPageQryStrVal.Value = FnChkDBNull(.Item("MId").Trim, "String") + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("ScrId").Trim, "String") + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("MenuPath").Trim, "String") + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("AccessRights").Trim, "String")
                    strnxtLnk = FnChkDBNull(.Item("link").Trim, "String")
                    strParams = FnChkDBNull(.Item("MnuType").Trim, "String")
                    If strParams = "M" Then
                        strnxtLnkTop = strnxtLnk
                    Else
                        strnxtLnkTop = strnxtLnk & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                    End If
                    HdnPageQryStrVal.Value = strSaveHdnHlpTxt
                End With
                scriptString = "<SCRIPT language='javascript'>FnLinkUp('" & strnxtLnkTop & "')</SCRIPT>"
                ' The key "CloseMenu" differs from "UpMenu", so neither registration blocks the
                ' other within one request.
                RegisterStartupScript("CloseMenu", scriptString)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Stores ColnEntVar in Session under the screen id plus "EntColl". For example, screen id
    ''' "S01" gives the key "S01EntColl", so each screen id keeps its own set across postbacks.
    ''' </summary>
    Private Sub AsgnEntColintoStorage()
        'used to Assign Session variables to Session storage
        Dim strTmp As String
        Try
            strTmp = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)


            If Session(strTmp & "EntColl") Is Nothing Then
                Session.Add(strTmp & "EntColl", ColnEntVar)
            Else
                Session(strTmp & "EntColl") = ColnEntVar
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' The reverse of AsgnEntColintoStorage. It loads the set for the current screen id, or
    ''' rebuilds it with procInitEntVar when none is stored, so ColnEntVar is filled on every path
    ''' that does not throw.
    ''' </summary>
    Private Sub GetEntColFrmStorage()
        'Used to assign values to session variable from session storage
        Dim strTmp As String

        Try

            strTmp = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not Session(strTmp & "EntColl") Is Nothing Then
                ' DirectCast succeeds only if the stored object really is a Collection array. Any
                ' other type under that key raises InvalidCastException, which is rethrown.
                ColnEntVar = DirectCast(CType(Session(strTmp & "EntColl"), Object), Collection())
            Else
                procInitEntVar()
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Saves dsFlds in Session under the screen id plus "Dsflds", for example "S01Dsflds", so the
    ''' field definitions survive between postbacks for that screen.
    ''' </summary>
    Private Sub AsgnDsfldsintoSession()
        Dim strTmp As String
        Try
            strTmp = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)

            If Session(strTmp & "Dsflds") Is Nothing Then
                Session.Add(strTmp & "Dsflds", dsFlds)
            Else
                Session(strTmp & "Dsflds") = dsFlds
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Unlike GetEntColFrmStorage, this has no fallback. When nothing is stored, dsFlds keeps
    ''' whatever it held before, and code that reads it, such as ProcPrintAction, depends on it
    ''' being loaded.
    ''' </summary>
    Private Sub GetDsfldsFrmSession()
        Dim strTmp As String
        Try
            strTmp = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)

            If Not Session(strTmp & "Dsflds") Is Nothing Then
                dsFlds = CType(Session(strTmp & "Dsflds"), DataSet)
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' The browser language takes priority, and the branch default language is used only when
    ''' evUsrBrwLang is Nothing. The header shows the session business date, while the status panel
    ''' shows the server's current date, so the two can differ.
    ''' </summary>
    Private Sub ProcRefreshSessions()
        'used to refresh all the screen related information from Session variables
        Try
            If Not (IsNothing(Session("evUsrBrwLang"))) Then
                strlang = Session("evUsrBrwLang")
            Else
                strlang = Session("evBrDefLangId")
            End If

            tdBusDt.InnerText = Session("evBusnsDt")
            sbDatePnl.InnerText = Now.Date
            FnRecModifyStatus(False)
            ' StrScrType comes from the SCRTYP query parameter and is Nothing when the request has
            ' no such parameter.
            StrScrType = Request.QueryString("SCRTYP")
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Copies the menu and screen ids from HdnPageQryStrVal into their own hidden fields and shows
    ''' the menu path from field 3. The user panel is formatted as user and role, for example
    ''' "u1[R1]", and the bank line as bank name, hyphen, branch name.
    ''' </summary>
    Private Sub ProcAsgnEntValues()
        'Assigning page specific values like menu path, username/role and bank name to the respective fields
        Try
            HdnMenuID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            HdnScreenID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            tdMenuPath.InnerText = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            tdBankName.InnerText = Session("evBnkName") & "-" & Session("evBrName")
            LBLCmpName.Text = Session("evCmpName")
            tdPrdDesc.InnerText = Session("evPrdDesc")
            sbUsrPnl.InnerText = Session("evUsrId") & "[" & Session("evJobRole") & "]"
        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

#Region "Action based Sub procedures"

    ''' <summary>
    ''' Every action method follows the same pattern. Exactly "-1" from the Fn call is the success
    ''' path. Any other value shows the message for ToolTxt with False. Because objRes is an Object,
    ''' the &lt;&gt; with a string is a late-bound comparison.
    ''' </summary>
    Private Sub ProcDraftAction()
        Dim objRes As Object
        Try
            objRes = FnSaveValues()
            If objRes <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                ' ToolTxt's value and "#" are placed in front of the existing toolbar history. For
                ' example, ToolTxt "F" with history "AP" gives "F#AP", so the newest action comes
                ' first.
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
                ' Draft, approval, reject and confirm set both clear flags True. The three
                ' retrieval actions set them False. Delete and execute leave them unchanged, and
                ' ViewState keeps them across postbacks.
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True

                ' HdnErrMsgTxt is set to "-1" before the success message is shown. Each action
                ' passes its own code: "F" for draft, "AP" for approval, "R" for reject, "CN" for
                ' confirm, "E" for execute and "D" for delete.
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("F", True)

            End If
        Catch ex As Exception
            Throw
        End Try

    End Sub


    ''' <summary>
    ''' Loads history values and redisplays the dataset. It keeps the field values by setting the
    ''' clear flags False, calls FnShowNonKeyFlds(False, True), enables the buttons and moves focus
    ''' to txtGetIt.
    ''' </summary>
    Private Sub ProcGetHistoryAction()
        Dim objRes As Object
        Try
            objRes = FnGetHistoryValues()
            If objRes <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(False, True)
                FnEnableBtnCtls(True)
                SetFocus("txtGetIt")
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' Differs from ProcGetHistoryAction only in two ways: FnShowNonKeyFlds gets True as its first
    ''' argument, and no control receives focus.
    ''' </summary>
    Private Sub ProcGetDraftAction()
        Dim objRes As Object
        Try
            objRes = FnGetDraftValues() 'gets values from draft table
            If objRes <> "-1" Then 'objRes variable is used to check the return value
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' Compared with the other retrieval actions, this one also disables the key and sub-key
    ''' controls and passes False, False to FnShowNonKeyFlds.
    ''' </summary>
    Private Sub ProcGetUnauthorised()
        Dim objRes As Object
        Try
            objRes = FnGetUnauthorised() 'gets unauthorised record from authorisation table to show in screen
            If objRes <> "-1" Then 'objRes variable is used to check the returned value
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(False, False)
                FnEnableKeyCtls(False) 'enable/disable key controls
                FnEnableSubKeyCtls(False) 'enable/disable sub key controls
                FnEnableBtnCtls(True) 'enable/disable button controls
                SetFocus("txtGetIt")
            End If
        Catch ex As Exception
            Throw
        End Try

    End Sub


    ''' <summary>
    ''' Calls FnSaveValues, just like draft, reject and confirm. The only difference between these
    ''' four methods is the message code passed on success.
    ''' </summary>
    Private Sub ProcApprovalAction()
        Dim objRes As Object
        Try
            objRes = FnSaveValues()
            If objRes <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("AP", True)
            End If
        Catch ex As Exception
            Throw
        End Try

    End Sub

    Private Sub ProcRejectAction()
        Dim objRes As Object
        Try
            objRes = FnSaveValues()
            If objRes <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("R", True)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcConfirmAction()
        Dim objRes As Object
        Try
            objRes = FnSaveValues()
            If objRes <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("CN", True)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' On success this skips FnRetriveFromDs, the toolbar history and the ViewState flags, and only
    ''' sets HdnErrMsgTxt and shows the "E" message.
    ''' </summary>
    Private Sub ProcExecuteAction()
        Dim objRes As Object
        Try
            objRes = FnExecuteValues()
            If objRes <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("E", True)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' On success it reads the URL column from the first row of the TBLCONTROLDEF table in dsFlds
    ''' and passes it to ProcGenerateRpt. This needs dsFlds to be loaded and that table to have at
    ''' least one row.
    ''' </summary>
    Private Sub ProcPrintAction()
        Dim objRes As Object
        Dim drFlds As DataRow
        Dim strRptName As String
        Try
            objRes = FnPrintValues()
            If objRes <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                'to generate report if report name is specifed
                drFlds = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                ' The value is passed on without any check, so whatever the URL column holds
                ' reaches ProcGenerateRpt.
                strRptName = drFlds("URL")
                ProcGenerateRpt(strRptName) 'to generate reports
                drFlds = Nothing
                FnFocusToFirstCtl()
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes from the dataset and records the toolbar history like the save actions. It leaves
    ''' ClrKeyFlds and ClrNonKeyFlds as they were and shows the "D" message.
    ''' </summary>
    Private Sub ProcDeleteAction()
        Dim objRes As Object
        Try
            objRes = FnDeleteValues()
            If objRes <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("D", True)
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

End Class
