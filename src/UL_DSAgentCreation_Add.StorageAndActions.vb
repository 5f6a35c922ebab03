Imports System.Web.UI
Imports WELNONO.QUAMELIXCL

Partial Public Class UL_DSAgentCreation_Add
    Inherits System.Web.UI.Page

#Region "Variable Declaration"
#End Region

    ''' <summary>
    ''' Builds the entity collection: ColnEntVar is resized to 24 slots (indices 0 to 23) and each
    ''' slot gets a new Collection holding a value under the key "INNERTEXT" and the variable name
    ''' under the key "NAME". Values come from Session, from fields of the hidden page query string,
    ''' or from fixed literals. A consumer reads a slot by key, e.g. ColnEntVar(4)("NAME") gives
    ''' "evMnuId". GetEntColFrmStorage calls this when no stored copy exists for the screen.
    ''' </summary>
    Private Sub procInitEntVar()
        Try
            ' ReDim without Preserve discards any earlier contents, so every slot has to be
            ' refilled below; adding an entry means raising this bound as well.
            ReDim ColnEntVar(23)
            '<<0>> Binding session variables to the Entity Collection.
            ColnEntVar(0) = New Collection
            ' Collection.Add takes (item, key), so the session value is the item and "INNERTEXT"
            ' is only its lookup key; each slot keeps that same two-key shape.
            ColnEntVar(0).Add(Session("evUsrId"), "INNERTEXT")
            ColnEntVar(0).Add("evUsrId", "NAME")

            '<<1>> 2
            ColnEntVar(1) = New Collection
            ColnEntVar(1).Add(Session("evJobRole"), "INNERTEXT")
            ColnEntVar(1).Add("evJobRole", "NAME")

            '<<2>> 3
            ColnEntVar(2) = New Collection
            ColnEntVar(2).Add(Session("evLogDt"), "INNERTEXT")
            ColnEntVar(2).Add("evLogDt", "NAME")

            '<<3>> 4
            ColnEntVar(3) = New Collection
            ColnEntVar(3).Add(Session("evLogTime"), "INNERTEXT")
            ColnEntVar(3).Add("evLogTime", "NAME")

            '<<4>> 5
            ColnEntVar(4) = New Collection
            ' Fields of HdnPageQryStrVal are pipe-separated and, going by how ProcBtnUp builds and
            ' reads them, field 1 is the menu id, 2 the screen id, 3 the menu path and 4 the
            ' access rights.
            ColnEntVar(4).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), "INNERTEXT")
            ColnEntVar(4).Add("evMnuId", "NAME")

            '<<5>> 6
            ColnEntVar(5) = New Collection
            ColnEntVar(5).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), "INNERTEXT")
            ColnEntVar(5).Add("evScrId", "NAME")

            '<<6>> 7
            ColnEntVar(6) = New Collection
            ' The operation tag starts as the literal "Z", and several later slots start as empty
            ' strings rather than session values.
            ColnEntVar(6).Add("Z", "INNERTEXT")
            ColnEntVar(6).Add("evOprtnTag", "NAME")

            '<<7>> 8
            ColnEntVar(7) = New Collection
            ColnEntVar(7).Add("", "INNERTEXT")
            ColnEntVar(7).Add("evRecStatus", "NAME")

            '<<8>> 9
            ColnEntVar(8) = New Collection
            ColnEntVar(8).Add("", "INNERTEXT")
            ColnEntVar(8).Add("evTaskName", "NAME")

            '<<9>> 10
            ColnEntVar(9) = New Collection
            ColnEntVar(9).Add(Session("evBrId"), "INNERTEXT")
            ColnEntVar(9).Add("evBrId", "NAME")

            '<<10>> 11
            ColnEntVar(10) = New Collection
            ColnEntVar(10).Add(Session("evBrName"), "INNERTEXT")
            ColnEntVar(10).Add("evBrName", "NAME")

            '<<11>> 12
            ColnEntVar(11) = New Collection
            ColnEntVar(11).Add(Session("evBusnsDt"), "INNERTEXT")
            ColnEntVar(11).Add("evBusnsDt", "NAME")

            '<<12>> 13
            ColnEntVar(12) = New Collection
            ColnEntVar(12).Add(Session("evBrCyId"), "INNERTEXT")
            ColnEntVar(12).Add("evBrCyId", "NAME")

            '<<13>> 14
            ColnEntVar(13) = New Collection
            ColnEntVar(13).Add(Session("evBrDefLangId"), "INNERTEXT")
            ColnEntVar(13).Add("evBrDefLangId", "NAME")

            '<<14>> 15
            ColnEntVar(14) = New Collection
            ColnEntVar(14).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 4), "INNERTEXT")
            ColnEntVar(14).Add("evAccessRights", "NAME")

            '<<15>> 16
            ColnEntVar(15) = New Collection
            ColnEntVar(15).Add(Session("evDateTime"), "INNERTEXT")
            ColnEntVar(15).Add("evDateTime", "NAME")

            '<<16>> 17
            ColnEntVar(16) = New Collection
            ColnEntVar(16).Add(Session("evUsrBrwLang"), "INNERTEXT")
            ColnEntVar(16).Add("evUsrBrwLang", "NAME")

            '<<17>> 18
            ColnEntVar(17) = New Collection
            ' Uses the ASP.NET session id itself rather than a session variable, so this value
            ' differs between sessions of the same user.
            ColnEntVar(17).Add(Session.SessionID, "INNERTEXT")
            ColnEntVar(17).Add("evGenUniqueID", "NAME")

            '<<18>> 19 'Your INT section variable name
            ColnEntVar(18) = New Collection
            ColnEntVar(18).Add("", "INNERTEXT")
            ColnEntVar(18).Add("evOMSplValue", "NAME")

            '<<19>> 20 'Your INT section variable name
            ColnEntVar(19) = New Collection
            ColnEntVar(19).Add("", "INNERTEXT")
            ColnEntVar(19).Add("evOMSessionValue", "NAME")

            '<<20>> 21 'Your INT section variable name
            ColnEntVar(20) = New Collection
            ColnEntVar(20).Add(Session("evCmpName"), "INNERTEXT")
            ColnEntVar(20).Add("evCmpName", "NAME")

            '<<21>> 22
            ColnEntVar(21) = New Collection
            ColnEntVar(21).Add("", "INNERTEXT")
            ColnEntVar(21).Add("evRecModifiedStatus", "NAME")

            '<<22>> 23
            ColnEntVar(22) = New Collection
            ColnEntVar(22).Add("", "INNERTEXT")
            ColnEntVar(22).Add("evModifiedBy", "NAME")

            '<<23>> 24
            ColnEntVar(23) = New Collection
            ColnEntVar(23).Add("", "INNERTEXT")
            ColnEntVar(23).Add("evModifiedDate", "NAME")

        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Asks ObjOmMgr for the parent menu entry of the current screen, builds its URL and registers
    ''' a startup script that calls FnLinkUp with it, so navigation happens in the browser after the
    ''' page loads.
    ''' </summary>
    Private Sub ProcBtnUp()
        Dim DsTmpMenu As DataSet
        Dim StrMenuPath As String
        Dim StrlinkDtl As String
        Dim MnuType As String
        Dim strPgQryStrOld As String
        Dim StrScript As String
        Try
            'fetch the menu path link into and open that page
            DsTmpMenu = New DataSet
            ' The first argument joins screen id, user id and time-of-day text, e.g. screen "S01",
            ' user "U1" and time "10:15:30.1234567" give "S01U110:15:30.1234567", so it varies on
            ' every call; the other arguments are menu id, user id and job role.
            DsTmpMenu = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            ' Only the table count is checked here; row 0 of the first table is then read
            ' directly.
            If DsTmpMenu.Tables.Count > 0 Then
                With DsTmpMenu.Tables(0).Rows(0)
                    'BEGIN - Call to call menu querystring auto formation
                    strPgQryStrOld = HdnPageQryStrVal.Value
                    HdnPageQryStrVal.Value = FnChkDBNull(.Item("MId").Trim, "String") + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("ScrId").Trim, "String") + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("MenuPath").Trim, "String") + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("AccessRights").Trim, "String")
                    StrlinkDtl = FnChkDBNull(.Item("link").Trim, "String")
                    MnuType = FnChkDBNull(.Item("MnuType").Trim, "String")
                    ' Menu type "M" uses the link as it is; any other type gets query parameters,
                    ' e.g. link "a.aspx" with MId 10, ScrId 20, path "P" and rights "R" gives
                    ' "a.aspx?ACR=R&MID=10&SCR=20&MPT=P".
                    If MnuType = "M" Then
                        StrMenuPath = StrlinkDtl
                    Else
                        StrMenuPath = StrlinkDtl & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                    End If
                    ' Without this restore, every later FnRetPageHdnVal call in the request, and
                    ' the value posted back, would carry the parent menu's fields instead of this
                    ' screen's.
                    HdnPageQryStrVal.Value = strPgQryStrOld
                    'END - Call

                End With
                ' RegisterStartupScript keeps only the first script registered under a given key
                ' in a request, so the "UpMenu" key is registered at most once.
                StrScript = "<SCRIPT language='javascript'>FnLinkUp('" & StrMenuPath & "')</SCRIPT>"
                RegisterStartupScript("UpMenu", StrScript)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Follows the same steps as ProcBtnUp but asks FnGetTopMenuDetl for the entry, and registers
    ''' under "CloseMenu", so both scripts can coexist in one request; it still calls FnLinkUp.
    ''' </summary>
    Private Sub ProcBtnClose()
        Dim DsTmpMenu As DataSet
        Dim StrMenuPath As String
        Dim StrlinkDtl As String
        Dim MnuType As String
        Dim strPgQryStrOld As String
        Dim StrScript As String
        Try
            'fetch the menu path link into and open that page
            DsTmpMenu = New DataSet
            DsTmpMenu = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            If DsTmpMenu.Tables.Count > 0 Then
                With DsTmpMenu.Tables(0).Rows(0)
                    'BEGIN - Call to call menu querystring auto formation
                    strPgQryStrOld = HdnPageQryStrVal.Value
                    HdnPageQryStrVal.Value = FnChkDBNull(.Item("MId").Trim, "String") + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("ScrId").Trim, "String") + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("MenuPath").Trim, "String") + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("AccessRights").Trim, "String")
                    StrlinkDtl = FnChkDBNull(.Item("link").Trim, "String")
                    MnuType = FnChkDBNull(.Item("MnuType").Trim, "String")
                    If MnuType = "M" Then
                        StrMenuPath = StrlinkDtl
                    Else
                        StrMenuPath = StrlinkDtl & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                    End If
                    HdnPageQryStrVal.Value = strPgQryStrOld
                    'END - Call
                End With
                StrScript = "<SCRIPT language='javascript'>FnLinkUp('" & StrMenuPath & "')</SCRIPT>"
                RegisterStartupScript("CloseMenu", StrScript)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Stores ColnEntVar in Session under the screen id followed by "EntColl", so each screen keeps
    ''' its own entry, e.g. screen "S01" uses "S01EntColl". Both branches end with the same value
    ''' stored under that key.
    ''' </summary>
    Private Sub AsgnEntColintoStorage()
        Try
            Dim StrPgTkn As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(StrPgTkn & "EntColl") Is Nothing Then
                Session.Add(StrPgTkn & "EntColl", ColnEntVar)
            Else
                Session(StrPgTkn & "EntColl") = ColnEntVar
            End If
        Catch
            Throw
        End Try

    End Sub
    ''' <summary>
    ''' Reads back what AsgnEntColintoStorage stored, using the same key. When none exists a fresh
    ''' collection is built, but it is not stored here; AsgnEntColintoStorage has to run for it to
    ''' persist to the next request.
    ''' </summary>
    Private Sub GetEntColFrmStorage()
        Try
            Dim StrPgTkn As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(StrPgTkn & "EntColl") IsNot Nothing Then
                ColnEntVar = Session(StrPgTkn & "EntColl")

            Else
                procInitEntVar() '//Calling the sub to create entity collection

        End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Uses the same per-screen keying as the entity collection, with the suffix "Dsflds", e.g.
    ''' "S01Dsflds".
    ''' </summary>
    Private Sub AsgnDsfldsintoSession()
        Try
            Dim StrPgTkn As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(StrPgTkn & "Dsflds") Is Nothing Then
                Session.Add(StrPgTkn & "Dsflds", dsFlds)
            Else
                Session(StrPgTkn & "Dsflds") = dsFlds
            End If
        Catch
            Throw
        End Try

    End Sub
    ''' <summary>
    ''' Unlike GetEntColFrmStorage there is no fallback: when nothing is stored, dsFlds keeps
    ''' whatever value it already had.
    ''' </summary>
    Private Sub GetDsfldsFrmSession()
        Try
            Dim StrPgTkn As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(StrPgTkn & "Dsflds") IsNot Nothing Then
                dsFlds = Session(StrPgTkn & "Dsflds")
            End If
        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcRefreshSessions()
        Try
            ' The browser language wins when it is set; only when that session entry is absent
            ' does the branch default language apply.
            If Not IsNothing(Session("evUsrBrwLang")) Then strlang = Session("evUsrBrwLang") Else strlang = Session("evBrDefLangId")
            tdBusDt.InnerText = Session("evBusnsDt")
            ' The panel shows the server's current date, while tdBusDt shows the business date
            ' from Session, so the two may differ.
            sbDatePnl.InnerText = Now.Date
            FnRecModifyStatus(False)
            ' Request.QueryString returns Nothing when SCRTYP is absent from the URL.
            StrScrType = Request.QueryString("SCRTYP")

        Catch
            Throw
        End Try

    End Sub
    ''' <summary>
    ''' Fills the page header from fields 1 to 3 of the hidden value and from Session. Bank and
    ''' branch names are joined with "-", e.g. "B" and "Main" give "B-Main", and the user panel
    ''' shows the user id with the job role in brackets, e.g. "U1[Teller]".
    ''' </summary>
    Private Sub ProcAsgnEntValues()
        Try
            HdnMenuID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            HdnScreenID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            tdMenuPath.InnerText = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            tdBankName.InnerText = Session("evBnkName") & "-" & Session("evBrName")
            LBLCmpName.Text = Session("evCmpName")
            tdPrdDesc.InnerText = Session("evPrdDesc")
            sbUsrPnl.InnerText = Session("evUsrId") & "[" & Session("evJobRole") & "]"
        Catch
            Throw
        End Try

    End Sub
    ''' <summary>
    ''' The action handlers below share one pattern: call an Fn routine, treat "-1" as success and
    ''' otherwise show the message in ToolTxt. On success a draft reloads defaults, flags key and
    ''' non-key fields to be cleared and shows message code "F".
    ''' </summary>
    Private Sub ProcDraftAction()
        Dim RetVal As Object
        Try
            RetVal = FnSaveValues()

            If RetVal <> "-1" Then 'Error
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else 'Success
                FnRetriveFromDs() 'Retrive values of defaults
                ' The new toolbar text goes in front, e.g. ToolTxt "A" with an existing "B#C"
                ' gives "A#B#C".
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value 'Appending toolbar changes
                ViewState("ClrKeyFlds") = True : ViewState("ClrNonKeyFlds") = True  'Clear both keys and nonkeys
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("F", True)
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' A successful history fetch keeps the loaded values (both clear flags False), hides non-key
    ''' fields, shows the message row, enables the buttons and moves focus to txtGetIt.
    ''' </summary>
    Private Sub ProcGetHistoryAction()
        Dim RetVal As Object
        Try
            RetVal = FnGetHistoryValues() 'History fetch
            If RetVal <> "-1" Then 'Message
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else 'Success
                FnRetriveFromDs() 'Retrive defaults
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value 'Appending Toolbar changes
                ViewState("ClrKeyFlds") = False : ViewState("ClrNonKeyFlds") = False 'Set to false as no need of clearing again
                FnShowNonKeyFlds(False, True) 'Hide nonkeys and show message row
                FnEnableBtnCtls(True) 'Enable Btns
                SetFocus("txtGetIt")
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Same steps as the history fetch, except that non-key fields are shown and focus is not
    ''' moved.
    ''' </summary>
    Private Sub ProcGetDraftAction()
        Dim RetVal As Object
        Try
            RetVal = FnGetDraftValues() 'Get draft
            If RetVal <> "-1" Then 'Message
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else 'Success
                FnRetriveFromDs() 'Retrive defaults
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value 'Appending Toolbar changes
                ViewState("ClrKeyFlds") = False : ViewState("ClrNonKeyFlds") = False 'Set to false as no need of clearing again
                FnShowNonKeyFlds(True, True) 'Show nonkeys and show message row
                FnEnableBtnCtls(True) 'Enable Btns
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' A successful unauthorised fetch hides both the non-key fields and the message row, and
    ''' disables key and sub-key controls while enabling the buttons.
    ''' </summary>
    Private Sub ProcGetUnauthorised()
        Dim RetVal As Object

        Try
            RetVal = FnGetUnauthorised() 'Get Unauthorised
            If RetVal <> "-1" Then 'Message
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else 'Success
                FnRetriveFromDs() 'Retrive defaults
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value 'Appending Toolbar changes
                ViewState("ClrKeyFlds") = False : ViewState("ClrNonKeyFlds") = False 'Set to false as no need of clearing again
                FnShowNonKeyFlds(False, False) 'hide nonkeys and Hide message row
                FnEnableKeyCtls(False) 'disable key fields
                FnEnableSubKeyCtls(False) 'disable subkey fields
                FnEnableBtnCtls(True) 'Enable Btns
                SetFocus("txtGetIt")
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Approval, reject and confirm all save through FnSaveValues, just as the draft does; on
    ''' success they differ only in the message code passed to FnShowMsgPage, here "AP".
    ''' </summary>
    Private Sub ProcApprovalAction()
        Dim RetVal As Object
        Try
            RetVal = FnSaveValues()

            If RetVal <> "-1" Then 'Error
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else 'Success
                FnRetriveFromDs() 'Retrive values of defaults
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value 'Appending toolbar changes
                ViewState("ClrKeyFlds") = True : ViewState("ClrNonKeyFlds") = True  'Clear both keys and nonkeys
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("AP", True)
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Same flow as ProcApprovalAction, with message code "R".
    ''' </summary>
    Private Sub ProcRejectAction()
        Dim RetVal As Object
        Try
            RetVal = FnSaveValues()

            If RetVal <> "-1" Then 'Error
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else 'Success
                FnRetriveFromDs() 'Retrive values of defaults
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value 'Appending toolbar changes
                ViewState("ClrKeyFlds") = True : ViewState("ClrNonKeyFlds") = True  'Clear both keys and nonkeys
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("R", True)
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Same flow as ProcApprovalAction, with message code "CN".
    ''' </summary>
    Private Sub ProcConfirmAction()
        Dim RetVal As Object
        Try
            RetVal = FnSaveValues()

            If RetVal <> "-1" Then 'Error
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else 'Success
                FnRetriveFromDs() 'Retrive values of defaults
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value 'Appending toolbar changes
                ViewState("ClrKeyFlds") = True : ViewState("ClrNonKeyFlds") = True  'Clear both keys and nonkeys
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("CN", True)

        End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Success here skips FnRetriveFromDs, the toolbar update and the clear flags; it only sets
    ''' HdnErrMsgTxt and shows code "E".
    ''' </summary>
    Private Sub ProcExecuteAction()
        Dim RetVal As Object
        Try
            RetVal = FnExecuteValues()

            If RetVal <> "-1" Then 'Error
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else 'Success
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("E", True)
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' On success the report URL comes from the first row of TBLCONTROLDEF in dsFlds, so dsFlds
    ''' must already be loaded, for example by GetDsfldsFrmSession, before this runs.
    ''' </summary>
    Private Sub ProcPrintAction()

        Dim RetVal As Object
        Try
            RetVal = FnPrintValues()

            If RetVal <> "-1" Then 'Error
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else 'Success
                'use following for cognisys report engine, use URL in dr.item
                Dim dr As DataRow = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                ProcGenerateRpt(dr.Item("URL"))
                dr = Nothing
                FnFocusToFirstCtl()
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Success reloads defaults and the toolbar like a draft does, but it does not set the
    ''' ViewState clear flags, so they keep whatever values they already held; the message code is
    ''' "D".
    ''' </summary>
    Private Sub ProcDeleteAction()
        Dim RetVal As Object
        Try
            RetVal = FnDeleteValues()

            If RetVal <> "-1" Then 'Message
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else 'Success
                FnRetriveFromDs() 'Retrive defaults
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value 'Appending Toolbar changes
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("D", True)
            End If
        Catch
            Throw
        End Try
    End Sub
End Class
