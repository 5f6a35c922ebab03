Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web
Imports System.Math
Imports System.Security.Cryptography
Imports Microsoft.VisualBasic
Imports System.Web.UI
Imports System.Web.UI.WebControls


Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.ComponentModel

Imports System.Data.OleDb


Imports Microsoft.VisualBasic.Strings



Imports System.IO.File

Imports WELNONOFRW.FRW.TTErrorHandler

Imports TTtext.FRW
Imports System.Web.UI.WebControls.WebControl
Imports TTDateWeb.FRW
Imports WELNONOFRW.FRW.TTDesigner.DesignUtility


Partial Public Class UL_PritaLixIssue_Add
    Inherits System.Web.UI.Page

    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
        Try

            Dim blnCancel As Boolean = False
            Dim strMsgValue As String = HdnErrMsgvalue.Value
            If strMsgValue = "Y" And FnIsMsgTypeExist(ViewState("StrRtnErrMsg"), UCase("BRExceptions")) = True Then
                blnAllowOverride = True
                Call FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                FnToolbarActions(ToolTxt.Value.Trim, True)
                HdnErrMsgvalue.Value = ""
            Else
                If ViewState("IsFromPostBack") = "True" Then         'Cancel button has been pressed. When postback occurs with datagrid with data in view state.

                    ProcBtnUp()
                    If IsChildPage = True Then
                        Session("BtnTriggered") = "BtnUp"
                    End If
                    ViewState("IsFromPostBack") = "False"
                    Dim strScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
                    Session(strScrId & "EntColl") = Nothing
                    Session(strScrId & "Dsflds") = Nothing
                    Exit Sub
                End If
                If Not IsNothing(ViewState("IsFromEvent")) Then
                    Dim StrTmpArray() As String = ViewState("IsFromEvent").Split("#")
                    Select Case StrTmpArray.Length
                        Case 0
                            ViewState("IsFromEvent") = "False"
                        Case 1
                            ViewState("IsFromEvent") = StrTmpArray(0)
                        Case 2
                            ViewState("IsFromEvent") = StrTmpArray(0)
                            Call SetFocus(StrTmpArray(1))
                    End Select
                End If
                If ViewState("IsFromEvent") <> "True" Then
                    If ToolTxt.Value = "C" Then
                        If FnIsMsgTypeExist(ViewState("StrRtnErrMsg"), UCase("Process")) = True Then
                            If strMsgValue = "N" Then
                                blnCancel = True
                            ElseIf blnHasChildPage = True Then
                                ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag")
                                ViewState("PreTBAction") = "M"
                            End If
                        End If
                    End If
                    FnRetriveFromDs()
                    If blnCancel = True Then
                        ViewState("PreTBAction") = "Z"
                        ProcCancelAction()
                    ElseIf StrScrType = "V" And ViewState("PreTBAction") = "V" Then
                        ViewState("PreTBAction") = "Z"
                        Call FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                        FnToolbarActions(ViewState("PreTBAction"), True)
                    End If
                    Call FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                    ToolTxt.Value = ViewState("PreTBAction")
                    Call FnRecModifyStatus(True)
                    Call FnChangeToPreTBAction()
                Else
                    ViewState("IsFromEvent") = "False"
                End If
            End If

        Catch ExceptionObj As System.Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ExceptionObj)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ExceptionObj)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub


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

        Catch ExceptionObj As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ExceptionObj)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ExceptionObj)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub

#Region "TTDesk Corp Cust Defined Tag Code"




    Private Sub TXTAcctID_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TXTAcctID.TextChanged
        Try

            Dim StrJsScreenFunc, StrOMSplValue, StrPendScript As String
            TXTAcctID.Attributes.Add("OnTextChanged", "fnOnProcessStart();")
            Dim strExecRes As Object = FnUIEventRtnFuncs("TXTAcctID", "TextChanged")
            If strExecRes <> "-1" Then
                ViewState("IsFromEvent") = "True#TXTAcctID"
                Call FnShowMsgPage(ToolTxt.Value.Trim, False)
                Call FnGetOMTaskGroup(dsFlds)
                Exit Sub
            End If

            'Code to retrieve back to form controls from dsFlds, after executing User Defined function in postback    
            FnRetriveFromDs()
            ' Code to Set the OM value into session object
            FnAssgnSessValFrmOM()
            ' Add the Script after the Script rendered from the Result of Execution of User Defined Function
            If Not FnRtnColValue("evOMSplValue") = "" Then
                StrOMSplValue = FnRtnColValue("evOMSplValue")
                Call RegisterStartupScript("TXTAcctID", StrOMSplValue)
            End If
            ' Sets the focus to next TextBox/DdnWebBox based on its Appropriate value
            StrJsScreenFunc = "<SCRIPT language='javascript'>function OnLoad(){FnAppropriate('','TTBIntAcctTxn');} OnLoad()</SCRIPT>"
            Call RegisterStartupScript("Approp", StrJsScreenFunc)

            'Code Added to wire BACK/NEXT Branch Value to Textbox during onchange
            TTBIntAcctTxn.GetAcctID = TXTAcctID.Text.ToString

            'Code to Show Pending Details when OMShowPending Tag is set to Y

            If TTBIntAcctTxn.ShowPending = "Y" Then
                StrPendScript = "<SCRIPT language='javascript'>function OnLoad(){FnShowPendingDet('TTBIntAcctTxn');} OnLoad()</SCRIPT>"
                Call RegisterStartupScript("Pending", StrPendScript)
            End If
            Call SetFocus("TXTAcctID")
            Exit Sub
        Catch ExceptionObj As System.Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ExceptionObj)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ExceptionObj)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub procInitEntVar()

        Try

            ReDim ColnEntVar(23)

            '   messageheader declaration
            ColnEntVar(0) = New Collection
            ColnEntVar(0).Add(Session("evUsrId"), "INNERTEXT", , )
            ColnEntVar(0).Add("evUsrId", "NAME", , )
            ColnEntVar(1) = New Collection
            ColnEntVar(1).Add(Session("evJobRole"), "INNERTEXT", , )
            ColnEntVar(1).Add("evJobRole", "NAME", , )
            ColnEntVar(2) = New Collection
            ColnEntVar(2).Add(Session("evLogDt"), "INNERTEXT", , )
            ColnEntVar(2).Add("evLogDt", "NAME", , )
            ColnEntVar(3) = New Collection
            ColnEntVar(3).Add(Session("evLogTime"), "INNERTEXT", , )
            ColnEntVar(3).Add("evLogTime", "NAME", , )
            ColnEntVar(4) = New Collection
            ColnEntVar(4).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), "INNERTEXT", , )
            ColnEntVar(4).Add("evMnuId", "NAME", , )
            ColnEntVar(5) = New Collection
            ColnEntVar(5).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), "INNERTEXT", , )
            ColnEntVar(5).Add("evScrId", "NAME", , )
            ColnEntVar(6) = New Collection
            ColnEntVar(6).Add("Z", "INNERTEXT", , )
            ColnEntVar(6).Add("evOprtnTag", "NAME", , )
            ColnEntVar(7) = New Collection
            ColnEntVar(7).Add("", "INNERTEXT", , )
            ColnEntVar(7).Add("evRecStatus", "NAME", , )
            ColnEntVar(8) = New Collection
            ColnEntVar(8).Add("", "INNERTEXT", , )
            ColnEntVar(8).Add("evTaskName", "NAME", , )
            ColnEntVar(9) = New Collection
            ColnEntVar(9).Add(Session("evBrId"), "INNERTEXT", , )
            ColnEntVar(9).Add("evBrId", "NAME", , )
            ColnEntVar(10) = New Collection
            ColnEntVar(10).Add(Session("evBrName"), "INNERTEXT", , )
            ColnEntVar(10).Add("evBrName", "NAME", , )
            ColnEntVar(11) = New Collection
            ColnEntVar(11).Add(Session("evBusnsDt"), "INNERTEXT", , )
            ColnEntVar(11).Add("evBusnsDt", "NAME", , )
            ColnEntVar(12) = New Collection
            ColnEntVar(12).Add(Session("evBrCyId"), "INNERTEXT", , )
            ColnEntVar(12).Add("evBrCyId", "NAME", , )
            ColnEntVar(13) = New Collection
            ColnEntVar(13).Add(Session("evBrDefLangId"), "INNERTEXT", , )
            ColnEntVar(13).Add("evBrDefLangId", "NAME", , )
            ColnEntVar(14) = New Collection
            ColnEntVar(14).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 4), "INNERTEXT", , )
            ColnEntVar(14).Add("evAccessRights", "NAME", , )
            ColnEntVar(15) = New Collection
            ColnEntVar(15).Add(Session("evDateTime"), "INNERTEXT", , )
            ColnEntVar(15).Add("evDateTime", "NAME", , )
            ColnEntVar(16) = New Collection
            ColnEntVar(16).Add(Session("evUsrBrwLang"), "INNERTEXT", , )
            ColnEntVar(16).Add("evUsrBrwLang", "NAME", , )
            ColnEntVar(17) = New Collection
            ColnEntVar(17).Add(Session.SessionID, "INNERTEXT", , )
            ColnEntVar(17).Add("evGenUniqueID", "NAME", , )

            ColnEntVar(18) = New Collection
            ColnEntVar(18).Add("", "INNERTEXT", , )
            ColnEntVar(18).Add("evOMSplValue", "NAME", , )

            ColnEntVar(19) = New Collection
            ColnEntVar(19).Add("", "INNERTEXT", , )
            ColnEntVar(19).Add("evOMSessionValue", "NAME", , )

            ColnEntVar(20) = New Collection
            ColnEntVar(20).Add(Session("evCmpName"), "INNERTEXT", , )
            ColnEntVar(20).Add("evCmpName", "NAME", , )

            ColnEntVar(21) = New Collection
            ColnEntVar(21).Add("", "INNERTEXT", , )
            ColnEntVar(21).Add("evRecModifiedStatus", "NAME", , )

            ColnEntVar(22) = New Collection
            ColnEntVar(22).Add("", "INNERTEXT", , )
            ColnEntVar(22).Add("evModifiedBy", "NAME", , )

            ColnEntVar(23) = New Collection
            ColnEntVar(23).Add("", "INNERTEXT", , )
            ColnEntVar(23).Add("evModifiedDate", "NAME", , )


        Catch ex As Exception
            Throw
        End Try

    End Sub

    Private Sub ProcBtnUp()
        Try
            Dim dsTopMenu As New DataSet
            dsTopMenu = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            If dsTopMenu.Tables.Count > 0 Then
                Dim drTopMenu As DataRow = dsTopMenu.Tables(0).Rows(0)
                Dim StrLinkUrl As String
                Dim StrTempHdn As String = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(drTopMenu.Item("MId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drTopMenu.Item("ScrId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drTopMenu.Item("MenuPath").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drTopMenu.Item("AccessRights").Trim, "String")
                Dim StrScrPath As String = FnChkDBNull(drTopMenu.Item("link").Trim, "String")
                Dim strTkType As String = FnChkDBNull(drTopMenu.Item("MnuType").Trim, "String")
                If strTkType = "M" Then
                    StrLinkUrl = StrScrPath
                Else
                    StrLinkUrl = StrScrPath & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If
                HdnPageQryStrVal.Value = StrTempHdn
                drTopMenu = Nothing
                Dim StrJsScreenFunc As String = "<SCRIPT language='javascript'>FnLinkUp('" & StrLinkUrl & "')</SCRIPT>"
                Call RegisterStartupScript("UpMenu", StrJsScreenFunc)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcBtnClose()
        Try
            Dim dsTopMenu As New DataSet
            dsTopMenu = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            If dsTopMenu.Tables.Count > 0 Then
                Dim drTopMenu As DataRow = dsTopMenu.Tables(0).Rows(0)
                Dim StrLinkUrl As String
                Dim StrTempHdn As String = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(drTopMenu.Item("MId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drTopMenu.Item("ScrId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drTopMenu.Item("MenuPath").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drTopMenu.Item("AccessRights").Trim, "String")
                Dim StrScrPath As String = FnChkDBNull(drTopMenu.Item("link").Trim, "String")
                Dim strTkType As String = FnChkDBNull(drTopMenu.Item("MnuType").Trim, "String")
                If strTkType = "M" Then
                    StrLinkUrl = StrScrPath
                Else
                    StrLinkUrl = StrScrPath & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If
                HdnPageQryStrVal.Value = StrTempHdn
                drTopMenu = Nothing
                Dim StrJsScreenFunc As String = "<SCRIPT language='javascript'>FnLinkUp('" & StrLinkUrl & "')</SCRIPT>"
                Call RegisterStartupScript("CloseMenu", StrJsScreenFunc)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub AsgnEntColintoStorage()
        Try
            Dim StrScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(StrScrId & "EntColl") Is Nothing Then
                Session.Add(StrScrId & "EntColl", ColnEntVar)
            Else
                Session(StrScrId & "EntColl") = ColnEntVar
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub GetEntColFrmStorage()
        Try
            Dim StrScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not Session(StrScrId & "EntColl") Is Nothing Then
                ColnEntVar = Session(StrScrId & "EntColl")
            Else
                procInitEntVar()
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
    Private Sub AsgnDsfldsintoSession()
        Try
            Dim StrScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(StrScrId & "Dsflds") Is Nothing Then
                Session.Add(StrScrId & "Dsflds", dsFlds)
            Else
                Session(StrScrId & "Dsflds") = dsFlds
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub GetDsfldsFrmSession()

        Try
            Dim StrScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not Session(StrScrId & "Dsflds") Is Nothing Then
                dsFlds = Session(StrScrId & "Dsflds")
            End If
        Catch ex As Exception
            Throw
        End Try

    End Sub


#End Region

End Class
