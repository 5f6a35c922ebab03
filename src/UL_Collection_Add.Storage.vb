Imports System.Web.UI.WebControls
Imports System.Web.UI
Imports OM_CustInfo
Imports TTDataAccess
Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTErrorHandler
Imports CustInfo
Imports WELNONO.CustInf.BS
Imports CustInf.COM
Imports System.Web.UI.HtmlControls
Imports CustInf.BS
Imports CustInf.DAL
Imports System.Web

Partial Public Class UL_Collection_Add
    Inherits System.Web.UI.Page

    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
        Try
            Me.ViewState("FLAG") = "1"

            Dim blnErrorPrstFlag As Boolean = False
            Dim StrErrMsgType As String
            StrErrMsgType = HdnErrMsgvalue.Value
            If StrErrMsgType = "Y" And FnIsMsgTypeExist(ViewState("StrRtnErrMsg"), UCase("BRExceptions")) Then
                blnAllowOverride = True
                FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                FnToolbarActions(ToolTxt.Value.Trim(), True)
                HdnErrMsgvalue.Value = ""
            Else
                If ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    If IsChildPage Then
                        Session("BtnTriggered") = "BtnUp"
                    End If
                    ViewState("IsFromPostBack") = "False"
                    Dim strKey As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
                    Session(strKey & "EntColl") = Nothing
                    Session(strKey & "Dsflds") = Nothing
                    Exit Sub
                End If
                If Not IsNothing(ViewState("IsFromEvent")) Then
                    Dim arrStr() As String = ViewState("IsFromEvent").Split("#")

                    Select Case arrStr.Length
                        Case 0
                            ViewState("IsFromEvent") = "False"
                        Case 1
                            ViewState("IsFromEvent") = arrStr(0)
                        Case 2
                            ViewState("IsFromEvent") = arrStr(0)
                            SetFocus(arrStr(1))
                    End Select
                End If
                If ViewState("IsFromEvent") <> "True" Then
                    If ToolTxt.Value = "C" Then
                        If FnIsMsgTypeExist(ViewState("StrRtnErrMsg"), UCase("Process")) Then
                            If StrErrMsgType = "N" Then
                                blnErrorPrstFlag = True
                            Else
                                If blnHasChildPage Then
                                    ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag")
                                    ViewState("PreTBAction") = "M"
                                End If
                            End If
                        End If
                    End If
                    FnRetriveFromDs()
                    If blnErrorPrstFlag Then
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

    'Added as a part of Template - Unload Method
    Private Sub Page_Unload(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Unload
        Try
            'Setting all Variables to nothing  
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

    'Added as a part of Template - Procedure for Initializing Entity Variables
    Private Sub procInitEntVar()
        Try
            ColnEntVar = New Collection(23) {}
            ColnEntVar(0) = New Collection
            ColnEntVar(0).Add(Session("evUsrId"), "INNERTEXT")
            ColnEntVar(0).Add("evUsrId", "NAME")

  
            ColnEntVar(1) = New Collection
            ColnEntVar(1).Add(Session("evJobRole"), "INNERTEXT")

            ColnEntVar(1).Add("evJobRole", "NAME")

  
            ColnEntVar(2) = New Collection
            ColnEntVar(2).Add(Session("evLogDt"), "INNERTEXT")

            ColnEntVar(2).Add("evLogDt", "NAME")

  
            ColnEntVar(3) = New Collection
            ColnEntVar(3).Add(Session("evLogTime"), "INNERTEXT")

            ColnEntVar(3).Add("evLogTime", "NAME")

  
            ColnEntVar(4) = New Collection
            ColnEntVar(4).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), "INNERTEXT")

            ColnEntVar(4).Add("evMnuId", "NAME")

  
            ColnEntVar(5) = New Collection
            ColnEntVar(5).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), "INNERTEXT")

            ColnEntVar(5).Add("evScrId", "NAME")

  
            ColnEntVar(6) = New Collection
            ColnEntVar(6).Add("Z", "INNERTEXT")

            ColnEntVar(6).Add("evOprtnTag", "NAME")


            ColnEntVar(7) = New Collection
            ColnEntVar(7).Add("", "INNERTEXT")

            ColnEntVar(7).Add("evRecStatus", "NAME")

  
            ColnEntVar(8) = New Collection
            ColnEntVar(8).Add("", "INNERTEXT")

            ColnEntVar(8).Add("evTaskName", "NAME")

  
            ColnEntVar(9) = New Collection
            ColnEntVar(9).Add(Session("evBrId"), "INNERTEXT")

            ColnEntVar(9).Add("evBrId", "NAME")

  
            ColnEntVar(10) = New Collection
            ColnEntVar(10).Add(Session("evBrName"), "INNERTEXT")

            ColnEntVar(10).Add("evBrName", "NAME")

  
            ColnEntVar(11) = New Collection
            ColnEntVar(11).Add(Session("evBusnsDt"), "INNERTEXT")

            ColnEntVar(11).Add("evBusnsDt", "NAME")

  
            ColnEntVar(12) = New Collection
            ColnEntVar(12).Add(Session("evBrCyId"), "INNERTEXT")

            ColnEntVar(12).Add("evBrCyId", "NAME")

  
            ColnEntVar(13) = New Collection
            ColnEntVar(13).Add(Session("evBrDefLangId"), "INNERTEXT")

            ColnEntVar(13).Add("evBrDefLangId", "NAME")

  
            ColnEntVar(14) = New Collection
            ColnEntVar(14).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 4), "INNERTEXT")

            ColnEntVar(14).Add("evAccessRights", "NAME")

  
            ColnEntVar(15) = New Collection
            ColnEntVar(15).Add(Session("evDateTime"), "INNERTEXT")

            ColnEntVar(15).Add("evDateTime", "NAME")

  
            ColnEntVar(16) = New Collection
            ColnEntVar(16).Add(Session("evUsrBrwLang"), "INNERTEXT")

            ColnEntVar(16).Add("evUsrBrwLang", "NAME")

  
            ColnEntVar(17) = New Collection
            ColnEntVar(17).Add(Session.SessionID, "INNERTEXT")

            ColnEntVar(17).Add("evGenUniqueID", "NAME")

  
            ColnEntVar(18) = New Collection
            ColnEntVar(18).Add("", "INNERTEXT")

            ColnEntVar(18).Add("evOMSplValue", "NAME")

  
            ColnEntVar(19) = New Collection
            ColnEntVar(19).Add("", "INNERTEXT")

            ColnEntVar(19).Add("evOMSessionValue", "NAME")

            ColnEntVar(20) = New Collection
            ColnEntVar(20).Add(Session("evCmpName"), "INNERTEXT")

            ColnEntVar(20).Add("evCmpName", "NAME")

            ColnEntVar(21) = New Collection
            ColnEntVar(21).Add("", "INNERTEXT")
            ColnEntVar(21).Add("evRecModifiedStatus", "NAME")

            ColnEntVar(22) = New Collection

            ColnEntVar(22).Add("", "INNERTEXT")
            ColnEntVar(22).Add("evModifiedBy", "NAME")

            ColnEntVar(23) = New Collection

            ColnEntVar(23).Add("", "INNERTEXT")
            ColnEntVar(23).Add("evModifiedDate", "NAME")

        Catch ex As Exception
            Throw
        End Try
    End Sub

#Region " Utility Functions "
    Private Sub ProcBtnUp()
        Dim dsXML As DataSet
        Dim DtaRow As DataRow
        Dim StrPrevMenuURL As String, StrMPrevMenuURL As String, StrUpdMenuString As String, StrPrevScrType As String, StrPageQryStr As String
        Try
            dsXML = New DataSet()
            dsXML = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString(), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            If dsXML.Tables.Count > 0 Then
                DtaRow = dsXML.Tables(0).Rows(0)

                StrPageQryStr = HdnPageQryStrVal.Value

                HdnPageQryStrVal.Value = FnChkDBNull(DtaRow.Item("MId").Trim(), "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(DtaRow.Item("ScrId").Trim(), "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(DtaRow.Item("MenuPath").Trim(), "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(DtaRow.Item("AccessRights").Trim(), "String")
                StrPrevMenuURL = FnChkDBNull(DtaRow.Item("link").Trim(), "String")
                StrPrevScrType = FnChkDBNull(DtaRow.Item("MnuType").Trim(), "String")
                If StrPrevScrType = "M" Then
                    StrMPrevMenuURL = StrPrevMenuURL
                Else
                    StrMPrevMenuURL = StrPrevMenuURL & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If
                HdnPageQryStrVal.Value = StrPageQryStr
                DtaRow = Nothing

                StrUpdMenuString = "<SCRIPT language='javascript'>FnLinkUp('" & StrMPrevMenuURL & "')</SCRIPT>"
                RegisterStartupScript("UpMenu", StrUpdMenuString)

            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub
    Private Sub ProcBtnClose()
        Dim dsXML As DataSet
        Dim DtaRow As DataRow
        Dim StrPrevMenuURL As String, StrMPrevMenuURL As String, StrUpdMenuString As String, StrPrevScrType As String, StrPageQryStr As String
        Try
            dsXML = New DataSet()
            dsXML = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString(), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            If dsXML.Tables.Count > 0 Then
                DtaRow = dsXML.Tables(0).Rows(0)

                StrPageQryStr = HdnPageQryStrVal.Value

                HdnPageQryStrVal.Value = FnChkDBNull(DtaRow.Item("MId").Trim(), "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(DtaRow.Item("ScrId").Trim(), "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(DtaRow.Item("MenuPath").Trim(), "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(DtaRow.Item("AccessRights").Trim(), "String")
                StrPrevMenuURL = FnChkDBNull(DtaRow.Item("link").Trim(), "String")
                StrPrevScrType = FnChkDBNull(DtaRow.Item("MnuType").Trim(), "String")
                If StrPrevScrType = "M" Then
                    StrMPrevMenuURL = StrPrevMenuURL
                Else
                    StrMPrevMenuURL = StrPrevMenuURL & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If
                HdnPageQryStrVal.Value = StrPageQryStr
                DtaRow = Nothing

                StrUpdMenuString = "<SCRIPT language='javascript'>FnLinkUp('" & StrMPrevMenuURL & "')</SCRIPT>"
                RegisterStartupScript("CloseMenu", StrUpdMenuString)

            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

#Region " Added as a part of Template - Methods for Session Handling of Collection Entity Variables and Dataset Fields "
    'Added as a part of Template - Assign Local col object to Session
    Private Sub AsgnEntColintoStorage()
        Try
            Dim StrKey As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(StrKey & "EntColl") Is Nothing Then
                Session.Add(StrKey & "EntColl", ColnEntVar)
            Else
                Session(StrKey & "EntColl") = ColnEntVar
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    'Added as a part of Template - Get Local col object from Session
    Private Sub GetEntColFrmStorage()
        Try
            Dim StrKey As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(StrKey & "EntColl") IsNot Nothing Then
                ColnEntVar = Session(StrKey & "EntColl")
            Else
                procInitEntVar()
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    'Added as a part of Template -Assign Datasets into sessions
    Private Sub AsgnDsfldsintoSession()
        Try
            Dim StrKey As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(StrKey & "Dsflds") Is Nothing Then
                Session.Add(StrKey & "Dsflds", dsFlds)
            Else
                Session(StrKey & "Dsflds") = dsFlds
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    'Added as a part of Template - Get Dataset fields from Session
    Private Sub GetDsfldsFrmSession()
        Try
            Dim StrKey As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(StrKey & "Dsflds") IsNot Nothing Then '- Modified IF condition and validated for nothing
                dsFlds = Session(StrKey & "Dsflds")
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region
#Region " Added as a part of Template - Common Procedures used in the Add/Modify/View using OM "
    'Added as a part of Template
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
        Catch ex As Exception
            Throw
        End Try
    End Sub

    'Added as a part of Template
    Private Sub ProcAsgnEntValues()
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
End Class
