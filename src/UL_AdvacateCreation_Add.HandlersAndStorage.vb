Imports System.Data
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Xml.XPath
Imports System.Xml.Xsl
Imports Microsoft.VisualBasic
Imports System.Web.Mail
Imports System.Web.HttpUtility


Imports System.Security.Cryptography
Imports System.Web.Services

Imports WELNONOFRW.FRW
Imports WELNONO.OM_Loans
Imports WELNONO.DAL_WELNONO
Imports WELNONO.utility
Imports WELNONOFRW.FRW.TTErrorHandler
Imports System.Web

Partial Public Class UL_AdvacateCreation_Add
    Inherits System.Web.UI.Page

#Region "Variables Declaration"


#End Region

    ''' <summary>
    ''' This hidden Button is clicked on succesful retrieval from dabase .
    ''' It navigates to the first record in database and sets the toolbar status accordingly.
    ''' </summary>
    Private Sub btnGHUHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGHUHidden.ServerClick
        Try
            If HdnErrMsgvalue.Value = "1" Then
                ToolTxt.Value = "Z"
                PrevToolTxt.Value = "Z"
                FnChangeToPreTBAction()

            Else

                FnGHUToolBarAction(ToolTxt.Value.Trim, False)

            End If


        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub
    ''' <summary>
    ''' Back button is clicked in the page.Navigation to parent page is done.
    ''' </summary>
    Private Sub BtnParent_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnParent.ServerClick

        Try
            ProcBtnUp()

            Session("BtnTriggered") = "BtnParent"
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' Back button is clicked in the page.Navigation to parent menu is done.
    ''' </summary>
    Private Sub BtnClose_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.ServerClick
        Try
            ProcBtnClose()


        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' This hidden Button is clicked if needed in any of the page. 
    ''' </summary>
    Private Sub btnGetIt_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetIt.ServerClick
        Try

            FnGetIt()


        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try


    End Sub

    ''' <summary>
    ''' This is the main tracking function for Response.Redirects after backend has gone thro successful flow.
    ''' </summary>
    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
        Try
            Dim blnNavigate As Boolean = False
            Dim ErrState As String = HdnErrMsgvalue.Value

            If ErrState = "Y" And Me.FnIsMsgTypeExist(ViewState("StrRtnErrMsg"), UCase("BRExceptions")) Then
                blnAllowOverride = True

                FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)

                FnToolbarActions(ToolTxt.Value.Trim, True)
                HdnErrMsgvalue.Value = ""

            Else
                If ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    If IsChildPage Then
                        Session("BtnTriggered") = "BtnUp"
                    End If
                    ViewState("IsFromPostBack") = "False"
                    Dim strStorageKey As String
                    strStorageKey = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
                    Session(strStorageKey & "EntColl") = Nothing
                    Session(strStorageKey & "Dsflds") = Nothing
                    Exit Sub
                ElseIf Not IsNothing(ViewState("IsFromEvent")) Then
                    Dim SpltStr() As String
                    SpltStr = ViewState("IsFromEvent").Split("#")
                    Select Case SpltStr.Length
                        Case 0
                            ViewState("IsFromEvent") = "False"
                        Case 1
                            ViewState("IsFromEvent") = SpltStr(0)
                        Case 2
                            ViewState("IsFromEvent") = SpltStr(0)
                            SetFocus(SpltStr(1))
                    End Select

                End If

                If Not ViewState("IsFromEvent") = "True" Then
                    If ToolTxt.Value = "C" Then
                        If FnIsMsgTypeExist(ViewState("StrRtnErrMsg"), UCase("Process")) Then
                            If ErrState = "N" Then
                                blnNavigate = True
                            ElseIf blnHasChildPage Then
                                ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag")
                                ViewState("PreTBAction") = "M"
                            End If

                        End If
                    End If
                    FnRetriveFromDs()
                    If blnNavigate = True Then
                        ViewState("PreTBAction") = "Z"
                        ProcCancelAction()
                    ElseIf StrScrType = "V" And ViewState("PreTBAction") = "V" Then
                        ViewState("PreTBAction") = "Z"
                        FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                        FnToolbarActions(ViewState("PreTBAction"), True)
                    End If

                    FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                    ToolTxt.Value = ViewState("PreTBAction")
                    FnRecModifyStatus(True)
                    FnChangeToPreTBAction()
                Else
                    ViewState("IsFromEvent") = "False"
                End If
            End If

        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try


    End Sub

    ''' <summary>
    ''' Page_Unload event used for the cleanup of all objects.
    ''' </summary>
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
            blnAllowOverride = Nothing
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
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    ''' <summary>
    ''' This procedure is used to create all the Entity variables in the page.
    ''' </summary>

#Region "Page Methods(EntCol,UP,Close)"

    Private Sub procInitEntVar()
        Try
            ReDim ColnEntVar(23)
            ColnEntVar(0) = New Collection()
            ColnEntVar(0).Add(Session("evUsrId"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(0).Add("evUsrId", "NAME", Nothing, Nothing)

            ColnEntVar(1) = New Collection()
            ColnEntVar(1).Add(Session("evJobRole"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(1).Add("evJobRole", "NAME", Nothing, Nothing)

            ColnEntVar(2) = New Collection()
            ColnEntVar(2).Add(Session("evLogDt"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(2).Add("evLogDt", "NAME", Nothing, Nothing)

            ColnEntVar(3) = New Collection()
            ColnEntVar(3).Add(Session("evLogTime"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(3).Add("evLogTime", "NAME", Nothing, Nothing)

            ColnEntVar(4) = New Collection()
            ColnEntVar(4).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(4).Add("evMnuId", "NAME", Nothing, Nothing)

            ColnEntVar(5) = New Collection()
            ColnEntVar(5).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(5).Add("evScrId", "NAME", Nothing, Nothing)

            ColnEntVar(6) = New Collection()
            ColnEntVar(6).Add("Z", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(6).Add("evOprtnTag", "NAME", Nothing, Nothing)

            ColnEntVar(7) = New Collection()
            ColnEntVar(7).Add("", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(7).Add("evRecStatus", "NAME", Nothing, Nothing)

            ColnEntVar(8) = New Collection()
            ColnEntVar(8).Add("", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(8).Add("evTaskName", "NAME", Nothing, Nothing)

            ColnEntVar(9) = New Collection()
            ColnEntVar(9).Add(Session("evBrId"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(9).Add("evBrId", "NAME", Nothing, Nothing)

            ColnEntVar(10) = New Collection()
            ColnEntVar(10).Add(Session("evBrName"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(10).Add("evBrName", "NAME", Nothing, Nothing)

            ColnEntVar(11) = New Collection()
            ColnEntVar(11).Add(Session("evBusnsDt"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(11).Add("evBusnsDt", "NAME", Nothing, Nothing)

            ColnEntVar(12) = New Collection()
            ColnEntVar(12).Add(Session("evBrCyId"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(12).Add("evBrCyId", "NAME", Nothing, Nothing)

            ColnEntVar(13) = New Collection()
            ColnEntVar(13).Add(Session("evBrDefLangId"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(13).Add("evBrDefLangId", "NAME", Nothing, Nothing)

            ColnEntVar(14) = New Collection()
            ColnEntVar(14).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 4), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(14).Add("evAccessRights", "NAME", Nothing, Nothing)

            ColnEntVar(15) = New Collection()
            ColnEntVar(15).Add(Session("evDateTime"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(15).Add("evDateTime", "NAME", Nothing, Nothing)

            ColnEntVar(16) = New Collection()
            ColnEntVar(16).Add(Session("evUsrBrwLang"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(16).Add("evUsrBrwLang", "NAME", Nothing, Nothing)

            ColnEntVar(17) = New Collection()
            ColnEntVar(17).Add(Session.SessionID, "INNERTEXT", Nothing, Nothing)
            ColnEntVar(17).Add("evGenUniqueID", "NAME", Nothing, Nothing)

            ColnEntVar(18) = New Collection()
            ColnEntVar(18).Add("", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(18).Add("evOMSplValue", "NAME", Nothing, Nothing)

            ColnEntVar(19) = New Collection()
            ColnEntVar(19).Add("", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(19).Add("evOMSessionValue", "NAME", Nothing, Nothing)

            ColnEntVar(20) = New Collection()
            ColnEntVar(20).Add(Session("evCmpName"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(20).Add("evCmpName", "NAME", Nothing, Nothing)

            ColnEntVar(21) = New Collection()
            ColnEntVar(21).Add("", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(21).Add("evRecModifiedStatus", "NAME", Nothing, Nothing)

            ColnEntVar(22) = New Collection()
            ColnEntVar(22).Add("", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(22).Add("evModifiedBy", "NAME", Nothing, Nothing)

            ColnEntVar(23) = New Collection()
            ColnEntVar(23).Add("", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(23).Add("evModifiedDate", "NAME", Nothing, Nothing)


        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' This procedure is used to navigate to the parent Menu Page or Top Page to 
    ''' load the left and top pane.It retrives the menupath data from the database 
    ''' and display in the left page.
    ''' </summary>
    Private Sub ProcBtnUp()
        Try
            Dim dsUL As New DataSet
            dsUL = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            If dsUL.Tables.Count > 0 Then
                Dim drUL As DataRow
                drUL = dsUL.Tables(0).Rows(0)
                Dim strHdnPageQryStrVal As String
                strHdnPageQryStrVal = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(drUL("MId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drUL("ScrId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drUL("MenuPath").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drUL("AccessRights").Trim, "String")
                Dim strlink As String
                Dim StrLinkUrl As String
                strlink = FnChkDBNull(drUL("link").Trim, "String")
                Dim StrMenuType As String
                StrMenuType = FnChkDBNull(drUL("MnuType").Trim, "String")
                If StrMenuType = "M" Then
                    StrLinkUrl = strlink
                Else

                    StrLinkUrl = strlink & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If

                HdnPageQryStrVal.Value = strHdnPageQryStrVal
                drUL = Nothing
                Dim StrScript As String = "<SCRIPT language='javascript'>FnLinkUp('" & StrLinkUrl & "')</SCRIPT>"
                RegisterStartupScript("UpMenu", StrScript)
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' This procedure is used to navigate to the parent Top Page to load the top menu of mainPage. 
    ''' It retrives the menupath data from the database 
    ''' and display in the left page.
    ''' </summary>
    Private Sub ProcBtnClose()
        Try
            Dim dsUL As New DataSet
            dsUL = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            If dsUL.Tables.Count > 0 Then
                Dim drUL As DataRow
                drUL = dsUL.Tables(0).Rows(0)
                Dim strHdnPageQryStrVal As String
                strHdnPageQryStrVal = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(drUL("MId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drUL("ScrId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drUL("MenuPath").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drUL("AccessRights").Trim, "String")
                Dim strlink As String
                Dim StrLinkUrl As String
                strlink = FnChkDBNull(drUL("link").Trim, "String")
                Dim StrMenuType As String
                StrMenuType = FnChkDBNull(drUL("MnuType").Trim, "String")
                If StrMenuType = "M" Then
                    StrLinkUrl = strlink
                Else
                    StrLinkUrl = strlink & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If

                HdnPageQryStrVal.Value = strHdnPageQryStrVal
                drUL = Nothing
                Dim StrScript As String = "<SCRIPT language='javascript'>FnLinkUp('" & StrLinkUrl & "')</SCRIPT>"
                RegisterStartupScript("CloseMenu", StrScript)
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Puts the entity columns in a collection to the storage.
    ''' </summary>
    Private Sub AsgnEntColintoStorage()
        Try
            Dim strStorageKey As String
            strStorageKey = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(strStorageKey & "EntColl") Is Nothing Then
                Session.Add(strStorageKey & "EntColl", ColnEntVar)
            Else
                Session(strStorageKey & "EntColl") = ColnEntVar
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' gets the entity columns collection values from storage.
    ''' </summary>
    Private Sub GetEntColFrmStorage()
        Try
            Dim strStorageKey As String
            strStorageKey = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not (Session(strStorageKey & "EntColl") Is Nothing) Then
                ColnEntVar = Session(strStorageKey & "EntColl")
            Else
                Call procInitEntVar()
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

End Class
