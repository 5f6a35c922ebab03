#Region "Imported Namespaces"
Imports System.Data
Imports System.Web
#End Region
Partial Public Class UL_Transfer_Add
#Region "Global Declarations"
    Inherits System.Web.UI.Page
#End Region

#Region "Page Events"


#End Region

#Region "Process Enterprise Variable"

#Region "Initialisation"

    ''' <summary>
    ''' Fills the 24 slots of ColnEntVar (ReDim 23 gives indexes 0 to 23), each a Collection holding
    ''' a value under key "INNERTEXT" and its variable name under key "NAME". Values come from
    ''' Session, from positions of the pipe-joined HdnPageQryStrVal string, or are fixed literals.
    ''' Because ReDim drops any earlier contents, calling this again discards values already set on
    ''' the array. GetEntColFrmStorage calls it when the session holds no saved copy for this
    ''' screen.
    ''' </summary>
    Private Sub procInitEntVar()
        Try
            ReDim ColnEntVar(23)
            ' User Var
            ColnEntVar(0) = New Collection
            ' Session lookups return Nothing for keys that were never set, so a slot can hold
            ' Nothing as its value. Each Collection gets two distinct keys, so neither Add hits a
            ' duplicate-key error.
            ColnEntVar(0).Add(Session("evUsrId"), "INNERTEXT")
            ColnEntVar(0).Add("evUsrId", "NAME")
            ' User Role
            ColnEntVar(1) = New Collection
            ColnEntVar(1).Add(Session("evJobRole"), "INNERTEXT")
            ColnEntVar(1).Add("evJobRole", "NAME")
            ' Entry Date
            ColnEntVar(2) = New Collection
            ColnEntVar(2).Add(Session("evLogDt"), "INNERTEXT")
            ColnEntVar(2).Add("evLogDt", "NAME")
            ' Entry Time
            ColnEntVar(3) = New Collection
            ColnEntVar(3).Add(Session("evLogTime"), "INNERTEXT")
            ColnEntVar(3).Add("evLogTime", "NAME")
            'Menu ID
            ColnEntVar(4) = New Collection
            ' Position 1 of the hidden query-string value is the menu id; ProcBtnUp joins its
            ' fields in the order MId|ScrId|MenuPath|AccessRights.
            ColnEntVar(4).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), "INNERTEXT")
            ColnEntVar(4).Add("evMnuId", "NAME")
            ' Screen ID
            ColnEntVar(5) = New Collection
            ' Position 2 is the screen id, which also prefixes the session keys used by the
            ' storage handlers below.
            ColnEntVar(5).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), "INNERTEXT")
            ColnEntVar(5).Add("evScrId", "NAME")
            ' Screen Action
            ColnEntVar(6) = New Collection
            ' The operation tag starts as the literal "Z"; slots 7, 8, 18, 19, 21, 22 and 23 start
            ' as empty strings.
            ColnEntVar(6).Add("Z", "INNERTEXT")
            ColnEntVar(6).Add("evOprtnTag", "NAME")
            ' Rec Status Tag
            ColnEntVar(7) = New Collection
            ColnEntVar(7).Add("", "INNERTEXT")
            ColnEntVar(7).Add("evRecStatus", "NAME")
            ' Task Nane
            ColnEntVar(8) = New Collection
            ColnEntVar(8).Add("", "INNERTEXT")
            ColnEntVar(8).Add("evTaskName", "NAME")
            ' Branch Code
            ColnEntVar(9) = New Collection
            ColnEntVar(9).Add(Session("evBrId"), "INNERTEXT")
            ColnEntVar(9).Add("evBrId", "NAME")
            ' Branch Name
            ColnEntVar(10) = New Collection
            ColnEntVar(10).Add(Session("evBrName"), "INNERTEXT")
            ColnEntVar(10).Add("evBrName", "NAME")
            ' Business Date
            ColnEntVar(11) = New Collection
            ColnEntVar(11).Add(Session("evBusnsDt"), "INNERTEXT")
            ColnEntVar(11).Add("evBusnsDt", "NAME")
            ' Base Currecny ID
            ColnEntVar(12) = New Collection
            ColnEntVar(12).Add(Session("evBrCyId"), "INNERTEXT")
            ColnEntVar(12).Add("evBrCyId", "NAME")
            ' Branch Default Language
            ColnEntVar(13) = New Collection
            ColnEntVar(13).Add(Session("evBrDefLangId"), "INNERTEXT")
            ColnEntVar(13).Add("evBrDefLangId", "NAME")
            ' User Access Level
            ColnEntVar(14) = New Collection
            ' Position 4 of the hidden value is the access-rights field.
            ColnEntVar(14).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 4), "INNERTEXT")
            ColnEntVar(14).Add("evAccessRights", "NAME")
            ' Date and Time
            ColnEntVar(15) = New Collection
            ColnEntVar(15).Add(Session("evDateTime"), "INNERTEXT")
            ColnEntVar(15).Add("evDateTime", "NAME")
            ' User Browser Language
            ColnEntVar(16) = New Collection
            ColnEntVar(16).Add(Session("evUsrBrwLang"), "INNERTEXT")
            ColnEntVar(16).Add("evUsrBrwLang", "NAME")
            ' Generated Session ID
            ColnEntVar(17) = New Collection
            ' Uses the ASP.NET session identifier rather than a value stored in Session.
            ColnEntVar(17).Add(Session.SessionID, "INNERTEXT")
            ColnEntVar(17).Add("evGenUniqueID", "NAME")
            'Om special value
            ColnEntVar(18) = New Collection
            ColnEntVar(18).Add("", "INNERTEXT")
            ColnEntVar(18).Add("evOMSplValue", "NAME")
            'Om session value
            ColnEntVar(19) = New Collection
            ColnEntVar(19).Add("", "INNERTEXT")
            ColnEntVar(19).Add("evOMSessionValue", "NAME")
            'Company Name
            ColnEntVar(20) = New Collection
            ColnEntVar(20).Add(Session("evCmpName"), "INNERTEXT")
            ColnEntVar(20).Add("evCmpName", "NAME")

            'Record Modified Status
            ColnEntVar(21) = New Collection
            ColnEntVar(21).Add("", "INNERTEXT")
            ColnEntVar(21).Add("evRecModifiedStatus", "NAME")

            'Modified By UserID
            ColnEntVar(22) = New Collection
            ColnEntVar(22).Add("", "INNERTEXT")
            ColnEntVar(22).Add("evModifiedBy", "NAME")

            'Modified Date
            ColnEntVar(23) = New Collection
            ColnEntVar(23).Add("", "INNERTEXT")
            ColnEntVar(23).Add("evModifiedDate", "NAME")

        Catch
            ' A bare Throw rethrows the caught exception with its original stack trace. Every
            ' Catch in this class does the same, so errors propagate to the caller unchanged.
            Throw
        End Try
    End Sub

#End Region
#Region "Menu Module Specific - Process Button"
    ''' <summary>
    ''' Finds the parent menu entry and registers a client script that sends the browser to it.
    ''' ProcBtnClose follows the same steps but uses the top-level menu lookup.
    ''' </summary>
    Private Sub ProcBtnUp()
        Dim dsMenuDtl As New DataSet
        Dim strRedirPg As String
        Dim strLink As String
        Try
            ' The first argument joins screen id, user id and the current time of day into one
            ' string. For the other arguments, the menu id comes from position 1 and the user and
            ' job role from Session.
            dsMenuDtl = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            ' Only the table count is checked. If the first table has no rows, Rows(0) throws, and
            ' the Catch passes that exception on.
            If dsMenuDtl.Tables.Count > 0 Then
                With dsMenuDtl.Tables(0).Rows(0)
                    Dim strtemp As String
                    ' HdnPageQryStrVal is temporarily replaced with the target menu's fields so
                    ' FnRetPageHdnVal can read them by position. The saved copy is written back
                    ' after the URL is built, so the page keeps its own menu context.
                    strtemp = HdnPageQryStrVal.Value
                    HdnPageQryStrVal.Value = FnChkDBNull(.Item("MId").Trim, "String") + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("ScrId").Trim, "String") + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("MenuPath").Trim, "String") + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("AccessRights").Trim, "String")
                    strLink = FnChkDBNull(.Item("link").Trim, "String")
                    Dim strMnuType As String
                    strMnuType = FnChkDBNull(.Item("MnuType").Trim, "String")
                    ' For menu type "M" the link is used unchanged. Otherwise the four fields are
                    ' appended as query parameters. For example, MId "10", ScrId "S5", MenuPath
                    ' "P", AccessRights "RW" and link "x.aspx" give
                    ' "x.aspx?ACR=RW&MID=10&SCR=S5&MPT=P".
                    If strMnuType = "M" Then
                        strRedirPg = strLink
                    Else
                        strRedirPg = strLink + "?" + "ACR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) + "&" + "MID=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) + "&" + "SCR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "&" + "MPT=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                    End If
                    ' Restores the page's own pipe-joined value. The redirect URL has already been
                    ' built from the target menu's fields by this point.
                    HdnPageQryStrVal.Value = strtemp
                End With
                Dim strScriptExec As String
                ' The URL is placed inside single quotes in the script. The client-side function
                ' FnLinkUp receives it when the page loads.
                strScriptExec = "<SCRIPT language='javascript'>FnLinkUp('" + strRedirPg + "')</SCRIPT>"
                ' The key "UpMenu" differs from "CloseMenu" in ProcBtnClose. Each key registers at
                ' most one startup script per page.
                RegisterStartupScript("UpMenu", strScriptExec)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Same steps as ProcBtnUp, except that FnGetTopMenuDetl supplies the destination row and the
    ''' script is registered under "CloseMenu".
    ''' </summary>
    Private Sub ProcBtnClose()
        Dim dsMenuDtl As New DataSet
        Dim strRedirPg As String
        Dim strLink As String
        Try
            dsMenuDtl = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            If dsMenuDtl.Tables.Count > 0 Then
                With dsMenuDtl.Tables(0).Rows(0)
                    Dim strtemp As String
                    ' The page's own hidden value is saved here and restored once the target
                    ' menu's fields have been read by position.
                    strtemp = HdnPageQryStrVal.Value
                    HdnPageQryStrVal.Value = FnChkDBNull(.Item("MId").Trim, "String") + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("ScrId").Trim, "String") + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("MenuPath").Trim, "String") + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("AccessRights").Trim, "String")
                    strLink = FnChkDBNull(.Item("link").Trim, "String")
                    Dim strMnuType As String
                    strMnuType = FnChkDBNull(.Item("MnuType").Trim, "String")
                    ' A menu type of "M" uses the raw link; any other type gets the ACR, MID, SCR
                    ' and MPT parameters appended.
                    If strMnuType = "M" Then
                        strRedirPg = strLink
                    Else
                        strRedirPg = strLink + "?" + "ACR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) + "&" + "MID=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) + "&" + "SCR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "&" + "MPT=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                    End If
                    HdnPageQryStrVal.Value = strtemp
                End With
                Dim strScriptExec As String
                strScriptExec = "<SCRIPT language='javascript'>FnLinkUp('" + strRedirPg + "')</SCRIPT>"
                RegisterStartupScript("CloseMenu", strScriptExec)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region
#End Region

#Region "Storage handlers for Session and Hidden Controls"
    ''' <summary>
    ''' Saves ColnEntVar in Session under the screen id plus "EntColl". This key gives each screen
    ''' its own copy, even when several screens share one session.
    ''' </summary>
    Private Sub AsgnEntColintoStorage()
        Dim strScrId As String
        Try
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            ' The Add and the indexed assignment both leave the current array stored under the
            ' key. Repeated calls simply replace the earlier reference.
            If Session(strScrId & "EntColl") Is Nothing Then
                Session.Add(strScrId & "EntColl", ColnEntVar)
            Else
                Session(strScrId & "EntColl") = ColnEntVar

            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Reloads ColnEntVar from Session for the current screen id. If nothing is stored yet, it
    ''' rebuilds the defaults with procInitEntVar.
    ''' </summary>
    Private Sub GetEntColFrmStorage()
        Dim strScrId As String
        Try
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            '' Retrieve from Session
            If Session(strScrId & "EntColl") IsNot Nothing Then
                ColnEntVar = CType(Session(strScrId & "EntColl"), Collection())
            Else
                ' The rebuilt array is not written back here. It reaches Session only when
                ' AsgnEntColintoStorage is called.
                procInitEntVar()
            End If
        Catch
            Throw
        End Try
    End Sub
    'Database
    Private Sub AsgnDsfldsintoSession()
        Dim strScrId As String
        Try
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            '' Store into Session
            If Session(strScrId & "Dsflds") Is Nothing Then
                Session.Add(strScrId & "Dsflds", dsFlds)
            Else
                Session(strScrId & "Dsflds") = dsFlds
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Restores dsFlds for the current screen id. When no copy is stored, dsFlds keeps whatever
    ''' value it already had, unlike GetEntColFrmStorage, which falls back to defaults.
    ''' </summary>
    Private Sub GetDsfldsFrmSession()
        Dim strScrId As String
        Try
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            '' Retrieve from Session
            If Session(strScrId & "Dsflds") IsNot Nothing Then
                dsFlds = CType(Session(strScrId & "Dsflds"), DataSet)
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "Screen Specific Process"
    ''' <summary>
    ''' Reloads per-request values from Session and the query string into page fields and header
    ''' labels.
    ''' </summary>
    Private Sub ProcRefreshSessions()
        Try
            ' The browser language takes precedence. The branch default language is used only when
            ' evUsrBrwLang was never set.
            If Not IsNothing(Session("evUsrBrwLang")) Then
                strlang = CStr(Session("evUsrBrwLang"))
            Else
                strlang = CStr(Session("evBrDefLangId"))
            End If
            tdBusDt.InnerText = CStr(Session("evBusnsDt"))
            ' Shows the server's current date, while tdBusDt shows the business date kept in
            ' Session; the two can differ.
            sbDatePnl.InnerText = CStr(Now.Date)
            FnRecModifyStatus(False)
            ' StrScrType is Nothing when the request has no SCRTYP parameter.
            StrScrType = Request.QueryString("SCRTYP")
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Copies the menu id, screen id and menu path (positions 1, 2 and 3 of the hidden value) into
    ''' hidden fields and header cells. It also fills the bank, company, product and user captions
    ''' from Session.
    ''' </summary>
    Private Sub ProcAsgnEntValues()
        Try
            HdnMenuID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            HdnScreenID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            tdMenuPath.InnerText = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            tdBankName.InnerText = CType(Session("evBnkName") & "-" & Session("evBrName"), String)
            LBLCmpName.Text = CType(Session("evCmpName"), String)
            tdPrdDesc.InnerText = CType(Session("evPrdDesc"), String)
            ' Shows the user id followed by the job role in brackets, e.g. "usr1[role1]".
            sbUsrPnl.InnerText = Session("evUsrId") & "[" & Session("evJobRole") & "]"
        Catch
            Throw
        End Try
    End Sub

#End Region

#Region "Menu Specific Process"
#Region "Save Process"
    ''' ****************************************************
    ''' Purpose:  Handle Draft Action
    ''' ******************************************************
    Private Sub ProcDraftAction()
        ' RetVal has no declared type and is compared with the string "-1". That value means
        ' success; anything else shows the message named by ToolTxt with a False flag.
        Try
            Dim RetVal
            RetVal = FnSaveValues()
            ''Check value returned
            If RetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                ' ToolTxt is prepended with a "#" separator, so earlier entries are kept. For
                ' example, "F" before an existing "AP" gives "F#AP".
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
                ' Both ViewState flags are set to True after a successful save, so key and non-key
                ' fields are marked for clearing.
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                ' "F" is the message code passed on success. Approval, reject and confirm pass
                ' "AP", "R" and "CN" after the same save call.
                FnShowMsgPage("F", True)
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region
#Region "Get History Process"
    ''' ****************************************************
    ''' Purpose:  Handle Get History Action
    ''' ******************************************************
    Private Sub ProcGetHistoryAction()
        Try
            Dim RetVal
            ' On success the loaded record stays on screen: both clear flags are False, non-key
            ' fields are shown, and buttons are enabled.
            RetVal = FnGetHistoryValues()
            ''Check value returned
            If RetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                ' The history view passes False as the first argument, whereas ProcGetDraftAction
                ' passes True for the same call.
                FnShowNonKeyFlds(False, True)
                FnEnableBtnCtls(True)
                ''Setting focus on the First control(Key1).
                SetFocus("txtGetIt")
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region
#Region "Get Draft"
    ''' ****************************************************
    ''' Purpose:  Handle Get Draft Action
    ''' ******************************************************
    Private Sub ProcGetDraftAction()
        Try
            Dim RetVal
            RetVal = FnGetDraftValues()
            ''Check value returned
            If RetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                ' The draft view shows non-key fields with True, True. Unlike the history and
                ' unauthorised handlers, it sets no focus.
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region
#Region "Get UnAuthorised"
    ''****************************************************
    ''Purpose:  Handle Get Unauthorised Action
    ''******************************************************
    Private Sub ProcGetUnauthorised()
        Try
            Dim RetVal
            ' On success the record is loaded with non-key fields shown (False, False). Key and
            ' sub-key controls are disabled, so only the buttons stay active.
            RetVal = FnGetUnauthorised()
            ''Check value returned
            If RetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(False, False)
                FnEnableKeyCtls(False)
                FnEnableSubKeyCtls(False)
                FnEnableBtnCtls(True)
                ''Setting focus on the First control(Key1).
                SetFocus("txtGetIt")
            End If

        Catch
            Throw
        End Try
    End Sub
#End Region
#Region "Approval Process"

    ''****************************************************
    ''Purpose:  Handle Approval Action
    ''******************************************************
    Private Sub ProcApprovalAction()
        Try
            Dim RetVal
            ' Approval uses FnSaveValues, the same save call as draft, reject and confirm. Only
            ' the message code passed on success differs.
            RetVal = FnSaveValues()
            ''Check value returned
            If RetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else

                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("AP", True)
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region
#Region "Reject Process"
    ''' ****************************************************
    ''' Purpose:  Handle Reject Action
    ''' ******************************************************
    Private Sub ProcRejectAction()
        Try
            Dim RetVal
            ' Reject also goes through FnSaveValues and, on success, clears fields and shows code
            ' "R".
            RetVal = FnSaveValues()
            ''Check value returned
            If RetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("R", True)
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "Confirm Process"
    ''''***************************************************
    ''''Purpose:  Handle Confirm Action
    ''******************************************************
    Private Sub ProcConfirmAction()
        Try
            Dim RetVal
            ' Confirm follows the same save path and shows code "CN" on success.
            RetVal = FnSaveValues()
            ''Check value returned
            If RetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("CN", True)
            End If
        Catch
            Throw
        End Try
    End Sub


#End Region
#Region "Execute Process"
    ''' ****************************************************
    ''' Purpose:  Handle Execute Action
    ''' ******************************************************
    Private Sub ProcExecuteAction()
        Try
            Dim RetVal
            ' Unlike the save handlers, a successful execute neither reloads from the dataset nor
            ' sets the ViewState clear flags. It only sets HdnErrMsgTxt and shows code "E".
            RetVal = FnExecuteValues()
            If RetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("E", True)
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "Print Process"
    ''' ****************************************************
    ''' Purpose:  Handle Print Action
    ''' ******************************************************
    Private Sub ProcPrintAction()
        Try
            Dim RetVal
            RetVal = FnPrintValues()
            If RetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                ' The report address is the URL column of the first row of TBLCONTROLDEF. dsFlds
                ' must already be loaded, for example by GetDsfldsFrmSession, or this line throws.
                With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                    ProcGenerateRpt(CStr(.Item("URL")))
                End With
                ' After the report request, focus returns to the first control and no message page
                ' is shown.
                FnFocusToFirstCtl()
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region
#Region "Delete Process"
    ''' ****************************************************
    ''' Purpose:  Handle Delete Action
    ''' ******************************************************
    Private Sub ProcDeleteAction()
        Try
            Dim RetVal
            ' A successful delete reloads from the dataset and records the toolbar change. Unlike
            ' the save handlers, it leaves the ViewState clear flags unchanged, then shows code
            ' "D".
            RetVal = FnDeleteValues()
            If RetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("D", True)
            End If

        Catch
            Throw
        End Try
    End Sub
#End Region
#End Region

#Region "Designer Generated Code"

#End Region

End Class
