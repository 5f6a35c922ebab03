Imports System.Data.SqlClient
Imports System.Web.UI

Imports TTDataAccess
Imports TTDateWeb
Imports TTtext
Imports System.Math
Imports WELNONOFRW.FRW
Imports OMANAGER.WELNONO.Shared

Imports System.Data.Common
Imports OM_CustInfo.CustInfo
Imports DAL_CustInfo.CustInfo
Imports DAL_CustInfo.CustInfo.DAL

Imports System.Xml.XPath


Partial Public Class UL_MultiInstrumentIssuance_Add
    Inherits System.Web.UI.Page


    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
        Dim strpopupvalue As String
        Dim BlnIsProcess As Boolean
        Dim StrSessionName As String
        Dim ArrIsFromEvent() As String
        Try
            BlnIsProcess = False
            strpopupvalue = HdnErrMsgvalue.Value
            If strpopupvalue = "Y" And FnIsMsgTypeExist(Me.ViewState("StrRtnErrMsg"), UCase("BRExceptions")) Then
                blnAllowOverride = True
                FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)

                FnToolbarActions(ToolTxt.Value.Trim, True)
                HdnErrMsgvalue.Value = ""

            Else
                If Me.ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    If IsChildPage = True Then
                        Session("BtnTriggered") = "BtnUp"
                    End If
                    Me.ViewState("IsFromPostBack") = "False"
                    StrSessionName = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
                    Session(StrSessionName & "EntColl") = Nothing
                    Session(StrSessionName & "Dsflds") = Nothing
                    Exit Sub
                End If

                If IsNothing(Me.ViewState("IsFromEvent")) = False Then
                    ArrIsFromEvent = Me.ViewState("IsFromEvent").Split("#")
                    Select Case ArrIsFromEvent.Length
                        Case 0
                            Me.ViewState("IsFromEvent") = "False"
                        Case 1
                            Me.ViewState("IsFromEvent") = ArrIsFromEvent(0)
                        Case 2
                            Me.ViewState("IsFromEvent") = ArrIsFromEvent(0)
                            SetFocus(ArrIsFromEvent(1))
                    End Select
                End If

                If Me.ViewState("IsFromEvent") <> "True" Then
                    If ToolTxt.Value = "C" Then
                        If FnIsMsgTypeExist(Me.ViewState("StrRtnErrMsg"), UCase("Process")) = True Then
                            If strpopupvalue = "N" Then
                                BlnIsProcess = True
                            Else
                                If blnHasChildPage = True Then
                                    Me.ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag")
                                    Me.ViewState("PreTBAction") = "M"
                                End If
                            End If
                        End If
                    End If
                    'Since the same Functionality operates differently in the two screens(Pre and Post transaction) for retrieving the record in post transaction, the following condition is added.

                    FnRetriveFromDs()
                    If BlnIsProcess = True Then
                        Me.ViewState("PreTBAction") = "Z"
                        ProcCancelAction()
                    ElseIf StrScrType = "V" And Me.ViewState("PreTBAction") = "V" Then
                        Me.ViewState("PreTBAction") = "Z"
                        'Calling the function FnChangeColValues() to change the 'evOprtnTag' column value to 'Z' when the record is succesfully posted.
                        FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                        'call to function FnToolbarActions(Me.ViewState("PreTBAction"), True) added for changing 'Modify' to 'Add'
                        FnToolbarActions(Me.ViewState("PreTBAction"), True)
                    End If
                    FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                    ToolTxt.Value = Me.ViewState("PreTBAction")
                    FnRecModifyStatus(True)
                    FnChangeToPreTBAction()
                Else
                    Me.ViewState("IsFromEvent") = "False"
                End If
            End If
        Catch ex As Exception
            Call TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")

        End Try
    End Sub


    '----------------------------------------------------------------------------------'
    'Procedure Name           : Page_Unload                                            '
    'Procedure Description    : This procedure is used to perfom the Clean up of the   '
    '                           objects.                                               '
    'Arguments                : Page_Unload(ByVal sender As System.Object, ByVal e As  '
    '                           System.EventArgs) Handles Me.Unload                    '
    'Notes                    :                                                        '
    '----------------------------------------------------------------------------------'
    Private Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Unload
        Try
            ActionTag = Nothing
            objErr = Nothing
            objTdll = Nothing
            objUIFunctions = Nothing

            StrSeperator = Nothing
            strlang = Nothing
            dsXML = Nothing
            StrErrMsg = Nothing
            blnAllowOverride = False
            StrRtnErrMsg = Nothing
            StrXmlCaption = Nothing
            StrDetXmlSchema = Nothing
            dsFlds = Nothing
            objAudTrl = Nothing

            objSecurity = Nothing

            ObjWELNONO = Nothing
            objXmlMsg = Nothing
            ObjOmMgr = Nothing
            ColnEntVar = Nothing
            objOMan = Nothing
            IsChildPage = Nothing
            blnHasChildPage = Nothing
            StrOpenPageName = Nothing
            StrAddPageName = Nothing
        Catch ex As Exception
            Call TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")

        End Try
    End Sub

    '----------------------------------------------------------------------------------'
    'Procedure Name           : procInitEntVar                                         '
    'Procedure Description    : This procedure is used to initialise the entity Columns'
    'Arguments                : 
    'Notes                    : 
    '----------------------------------------------------------------------------------'
    Private Sub procInitEntVar()
        Try

            ReDim ColnEntVar(23)

            ColnEntVar(0) = New Collection
            ColnEntVar(0).Add(Session("evUsrId"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(0).Add("evUsrId", "NAME", Nothing, Nothing)

            ColnEntVar(1) = New Collection
            ColnEntVar(1).Add(Session("evJobRole"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(1).Add("evJobRole", "NAME", Nothing, Nothing)

            ColnEntVar(2) = New Collection
            ColnEntVar(2).Add(Session("evLogDt"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(2).Add("evLogDt", "NAME", Nothing, Nothing)

            ColnEntVar(3) = New Collection
            ColnEntVar(3).Add(Session("evLogTime"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(3).Add("evLogTime", "NAME", Nothing, Nothing)

            ColnEntVar(4) = New Collection
            ColnEntVar(4).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(4).Add("evMnuId", "NAME", Nothing, Nothing)

            ColnEntVar(5) = New Collection
            ColnEntVar(5).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(5).Add("evScrId", "NAME", Nothing, Nothing)

            ColnEntVar(6) = New Collection
            ColnEntVar(6).Add("Z", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(6).Add("evOprtnTag", "NAME", Nothing, Nothing)

            ColnEntVar(7) = New Collection
            ColnEntVar(7).Add("", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(7).Add("evRecStatus", "NAME", Nothing, Nothing)

            ColnEntVar(8) = New Collection
            ColnEntVar(8).Add("", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(8).Add("evTaskName", "NAME", Nothing, Nothing)

            ColnEntVar(9) = New Collection
            ColnEntVar(9).Add(Session("evBrId"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(9).Add("evBrId", "NAME", Nothing, Nothing)

            ColnEntVar(10) = New Collection
            ColnEntVar(10).Add(Session("evBrName"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(10).Add("evBrName", "NAME", Nothing, Nothing)

            ColnEntVar(11) = New Collection
            ColnEntVar(11).Add(Session("evBusnsDt"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(11).Add("evBusnsDt", "NAME", Nothing, Nothing)

            ColnEntVar(12) = New Collection
            ColnEntVar(12).Add(Session("evBrCyId"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(12).Add("evBrCyId", "NAME", Nothing, Nothing)

            ColnEntVar(13) = New Collection
            ColnEntVar(13).Add(Session("evBrDefLangId"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(13).Add("evBrDefLangId", "NAME", Nothing, Nothing)

            ColnEntVar(14) = New Collection
            ColnEntVar(14).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 4), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(14).Add("evAccessRights", "NAME", Nothing, Nothing)

            ColnEntVar(15) = New Collection
            ColnEntVar(15).Add(Session("evDateTime"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(15).Add("evDateTime", "NAME", Nothing, Nothing)

            ColnEntVar(16) = New Collection
            ColnEntVar(16).Add(Session("evUsrBrwLang"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(16).Add("evUsrBrwLang", "NAME", Nothing, Nothing)

            ColnEntVar(17) = New Collection
            ColnEntVar(17).Add(Session.SessionID, "INNERTEXT", Nothing, Nothing)
            ColnEntVar(17).Add("evGenUniqueID", "NAME", Nothing, Nothing)

            ColnEntVar(18) = New Collection
            ColnEntVar(18).Add("", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(18).Add("evOMSplValue", "NAME", Nothing, Nothing)

            ColnEntVar(19) = New Collection
            ColnEntVar(19).Add("", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(19).Add("evOMSessionValue", "NAME", Nothing, Nothing)

            ColnEntVar(20) = New Collection
            ColnEntVar(20).Add(Session("evCmpName"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(20).Add("evCmpName", "NAME", Nothing, Nothing)

            ColnEntVar(21) = New Collection
            ColnEntVar(21).Add("", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(21).Add("evRecModifiedStatus", "NAME", Nothing, Nothing)

            ColnEntVar(22) = New Collection
            ColnEntVar(22).Add("", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(22).Add("evModifiedBy", "NAME", Nothing, Nothing)

            ColnEntVar(23) = New Collection
            ColnEntVar(23).Add("", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(23).Add("evModifiedDate", "NAME", Nothing, Nothing)


        Catch
            Throw
        End Try
    End Sub

    '----------------------------------------------------------------------------------'
    'Procedure Name           : ProcBtnUp().                                           '
    'Procedure Description    : This procedure is used to Add the Entity Variables.    '
    'Arguments                :                                                        '
    'Notes                    :                                                        '
    '----------------------------------------------------------------------------------'
    Private Sub ProcBtnUp()
        Dim dsLinks As New DataSet ' dataset used for storing the dataset value  '
        Dim StrUpUrl As String
        Dim StrScript As String
        Dim dr As DataRow
        Dim SV_StrUrlPgeHdnVal As String
        Dim StrMnuType As String

        Try
            dsLinks = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))

            If dsLinks.Tables.Count > 0 Then
                dr = dsLinks.Tables(0).Rows(0)
                SV_StrUrlPgeHdnVal = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(dr("MId").Trim(), "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dr("ScrId").Trim(), "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dr("MenuPath").Trim(), "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dr("AccessRights").Trim(), "String")
                StrUpUrl = FnChkDBNull(dr("link").Trim(), "String")
                StrMnuType = FnChkDBNull(dr("MnuType").Trim(), "String")

                If StrMnuType = "M" Then
                    ' All Modal windows to appear as a modal
                    StrUpUrl = StrUpUrl
                Else
                    ' All non-modal windows to appear as it is
                    StrUpUrl = StrUpUrl & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If

                HdnPageQryStrVal.Value = SV_StrUrlPgeHdnVal

                dr = Nothing
                StrScript = "<SCRIPT language='javascript'>FnLinkUp('" & StrUpUrl & "')</SCRIPT>"
                Page.RegisterStartupScript("UpMenu", StrScript)
            End If
        Catch
            Throw
        End Try

    End Sub


    '----------------------------------------------------------------------------------'
    'Procedure Name           : ProcBtnClose ().                                       '
    'Procedure Description    : This procedure is used to get the closing menuname from'
    '                           omdetail table.                                        '
    'Arguments                :                                                        '
    'Notes                    :                                                        '
    '----------------------------------------------------------------------------------'
    Private Sub ProcBtnClose()
        Dim dsLinks As New DataSet ' dataset used for storing the dataset value  '
        Dim StrUpUrl As String
        Dim StrScript As String
        Dim dr As DataRow
        Dim SV_StrUrlPgeHdnVal As String
        Dim StrMnuType As String

        Try
            dsLinks = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))

            If dsLinks.Tables.Count > 0 Then
                dr = dsLinks.Tables(0).Rows(0)
                SV_StrUrlPgeHdnVal = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(dr("MId").Trim(), "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dr("ScrId").Trim(), "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dr("MenuPath").Trim(), "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dr("AccessRights").Trim(), "String")
                StrUpUrl = FnChkDBNull(dr("link").Trim(), "String")
                StrMnuType = FnChkDBNull(dr("MnuType").Trim(), "String")

                If StrMnuType = "M" Then
                    ' All Modal windows to appear as a modal
                    StrUpUrl = StrUpUrl
                Else
                    ' All non-modal windows to appear as it is
                    StrUpUrl = StrUpUrl & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If

                HdnPageQryStrVal.Value = SV_StrUrlPgeHdnVal

                dr = Nothing
                StrScript = "<SCRIPT language='javascript'>FnLinkUp('" & StrUpUrl & "')</SCRIPT>"
                Page.RegisterStartupScript("CloseMenu", StrScript)
            End If
        Catch
            Throw
        End Try
    End Sub

    '----------------------------------------------------------------------------------'
    'Procedure Name           : AsgnEntColintoStorage                                  '
    'Procedure Description    : This procedure is used to store the EntVariables in the'
    '                           Storage.                                               '
    'Arguments                :                                                        '
    'Notes                    :                                                        '
    '----------------------------------------------------------------------------------'
    Private Sub AsgnEntColintoStorage()

        Dim strSessionName As String
        Try
            strSessionName = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(strSessionName & "EntColl") Is Nothing Then
                Session.Add(strSessionName & "EntColl", ColnEntVar)
            Else
                Session(strSessionName & "EntColl") = ColnEntVar
            End If
        Catch
            Throw
        End Try
    End Sub


    '----------------------------------------------------------------------------------'
    'Procedure Name           : GetEntColFrmStorage                                    '
    'Procedure Description    : This procedure is used to get the EntVariables from    '
    '                           the storage.                                           '
    'Arguments                :                                                        '
    'Notes                    :                                                        '
    '----------------------------------------------------------------------------------'
    Private Sub GetEntColFrmStorage()

        Dim strSessionName As String
        Try
            strSessionName = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not Session(strSessionName & "EntColl") Is Nothing Then
                ColnEntVar = Session(strSessionName & "EntColl")
            Else
                procInitEntVar()
            End If
        Catch
            Throw
        End Try
    End Sub

    '----------------------------------------------------------------------------------'
    'Procedure Name           : AsgnDsfldsintoSession                                  '
    'Procedure Description    : This procedure is used to assign the dsFlds dataset to '
    '                           session object.                                        '
    'Arguments                :                                                        '
    'Notes                    :                                                        '
    '----------------------------------------------------------------------------------'
    Private Sub AsgnDsfldsintoSession()
        Dim strSessionName As String
        Try
            strSessionName = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(strSessionName & "Dsflds") Is Nothing Then
                Session.Add(strSessionName & "Dsflds", dsFlds)
            Else
                Session(strSessionName & "Dsflds") = dsFlds
            End If
        Catch
            Throw
        End Try
    End Sub


    '----------------------------------------------------------------------------------'
    'Procedure Name           : GetDsfldsFrmSession                                    '
    'Procedure Description    : This procedure is used to assign the Session Dataset to '
    '                           dsFlds Dataset.                                        '
    'Arguments                :                                                        '
    'Notes                    :                                                        '
    '----------------------------------------------------------------------------------'
    Private Sub GetDsfldsFrmSession()
        Dim strSessionName As String
        Try
            strSessionName = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not Session(strSessionName & "Dsflds") Is Nothing Then
                dsFlds = CType(Session(strSessionName & "Dsflds"), DataSet)
            End If
        Catch
            Throw
        End Try

    End Sub

    '----------------------------------------------------------------------------------'
    'Procedure Name           : ProcRefreshSessions                                    '
    'Procedure Description    : This procedure is used to initialise the Session Object'
    '                           which is used as a common object through out the Page  '
    '                           session.                                               '
    'Arguments                :                                                        '
    'Notes                    :                                                        '
    '----------------------------------------------------------------------------------'
    Private Sub ProcRefreshSessions()
        Try
            If Not IsNothing(Session("evUsrBrwLang")) Then
                strlang = Session("evUsrBrwLang")
            Else
                strlang = Session("evBrDefLangId")
            End If

            tdBusDt.InnerText = Session("evBusnsDt")

            sbDatePnl.InnerText = Now.Date

            FnRecModifyStatus(False)


            StrScrType = Request.QueryString("SCRTYP")
        Catch
            Throw
        End Try

    End Sub

    '----------------------------------------------------------------------------------'
    'Procedure Name           : ProcAsgnEntValues                                      '
    'Procedure Description    : This procedure is used to find the enty values.        '
    'Arguments                :                                                        '
    'Notes                    :                                                        '
    '----------------------------------------------------------------------------------'
    Private Sub ProcAsgnEntValues()
        'Assigning Entity Values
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
End Class
