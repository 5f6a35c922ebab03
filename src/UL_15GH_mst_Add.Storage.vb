Imports System
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Data
Imports System.Data.SqlClient
Imports System.Diagnostics
Imports System.Resources
Imports System.Web
Imports System.Web.Caching
Imports System.Web.Configuration
Imports System.Web.HttpServerUtility
Imports System.Web.Security
Imports System.Web.SessionState
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls
Imports System.Web.UI.WebControls.WebControl
Imports System.Xml.Schema
Imports System.Xml.XPath
Imports TTFW.DataAcessLayer
Imports TTFW.DataAcessLayer.DAL
Imports TTFW.EXCPHDLG.CustomExceptions
Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTErrorHandler
Imports OM_CustInfo
Imports DAL_CustInfo

''' <summary>
''' Class Screen level functions and validation Procedures
''' </summary>
''' <remarks></remarks>
''' 
Partial Class UL_15GH_mst_Add
    Inherits System.Web.UI.Page


#Region "Procedures and functions"
    'c040415 added below lines
    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
        Try
            Dim blnAfterUsrMsg As Boolean = False
            Dim strErrMsgVal As String = HdnErrMsgvalue.Value
            If strErrMsgVal = "Y" And FnIsMsgTypeExist(Me.ViewState("StrRtnErrMsg"), UCase("BRExceptions")) Then
                blnAllowOverride = True
                FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                FnToolbarActions(ToolTxt.Value.Trim, True)
                HdnErrMsgvalue.Value = ""

            ElseIf Me.ViewState("IsFromPostBack") = "True" Then
                ProcBtnUp()
                If IsChildPage = True Then
                    Session("BtnTriggered") = "BtnUp"
                End If
                Me.ViewState("IsFromPostBack") = "False"
                Dim strScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
                Session(strScrId & "EntColl") = Nothing
                Session(strScrId & "Dsflds") = Nothing
                Exit Sub
            Else
                If Not IsNothing(Me.ViewState("IsFromEvent")) Then
                    Dim varArrValues() As String = Me.ViewState("IsFromEvent").Split("#")
                    Select Case varArrValues.Length
                        Case 0
                            Me.ViewState("IsFromEvent") = "False"
                        Case 1
                            Me.ViewState("IsFromEvent") = varArrValues(0)
                        Case 2
                            Me.ViewState("IsFromEvent") = varArrValues(0)
                            SetFocus(varArrValues(1))
                    End Select
                End If
                'c010706 
                If Me.ViewState("IsFromEvent") <> "True" Then 'from event = true means after successfull junk
                    'c100713-Modifed below condition
                    If ToolTxt.Value = "C" AndAlso FnIsMsgTypeExist(Me.ViewState("StrRtnErrMsg"), UCase("Process")) Then 'CheerAdd & Process Msg
                        If strErrMsgVal = "N" Then
                            blnAfterUsrMsg = True
                        Else
                            If blnHasChildPage = True Then
                                'To access post back proc for this page which restores data after cancel of child transaction 
                                Me.ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag")
                                Me.ViewState("PreTBAction") = "M"
                            End If
                        End If
                    End If

                    FnRetriveFromDs()

                    If blnAfterUsrMsg = True Then
                        Me.ViewState("PreTBAction") = "Z"
                        ProcCancelAction()

                    ElseIf StrScrType = "V" And Me.ViewState("PreTBAction") = "V" Then
                        Me.ViewState("PreTBAction") = "Z"
                        FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                        FnToolbarActions(Me.ViewState("PreTBAction"), True)

                    End If

                    FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                    ToolTxt.Value = Me.ViewState("PreTBAction")
                    FnRecModifyStatus(True)
                    FnChangeToPreTBAction()

                    '090713-added following condition
                Else
                    Me.ViewState("IsFromEvent") = "False"

                End If
            End If

        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub Page_Unload(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Unload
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
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub procInitEntVar()
        Try

            ColnEntVar = New Collection(23) {} 'c290713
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
            ColnEntVar(17).Add(Session.SessionID, "INNERTEXT") ' c010113
            ColnEntVar(17).Add("evGenUniqueID", "NAME")

            ColnEntVar(18) = New Collection 'c150713
            ColnEntVar(18).Add("", "INNERTEXT")
            ColnEntVar(18).Add("evOMSplValue", "NAME")

            ColnEntVar(19) = New Collection 'c150713
            ColnEntVar(19).Add("", "INNERTEXT")
            ColnEntVar(19).Add("evOMSessionValue", "NAME")

            ColnEntVar(20) = New Collection
            ColnEntVar(20).Add(Session("evCmpName"), "INNERTEXT")
            ColnEntVar(20).Add("evCmpName", "NAME")

            ColnEntVar(21) = New Collection 'c250713
            ColnEntVar(21).Add("", "INNERTEXT")
            ColnEntVar(21).Add("evRecModifiedStatus", "NAME")

            ColnEntVar(22) = New Collection 'c250713
            ColnEntVar(22).Add("", "INNERTEXT")
            ColnEntVar(22).Add("evModifiedBy", "NAME")

            ColnEntVar(23) = New Collection 'c290713
            ColnEntVar(23).Add("", "INNERTEXT")
            ColnEntVar(23).Add("evModifiedDate", "NAME")

        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' This procedure provides to select main top menu details and passing to Url
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ProcBtnUp()
        Try
            Dim dsTemp As New DataSet
            dsTemp = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString,
                                    FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            If dsTemp.Tables.Count > 0 Then
                Dim drTemp As DataRow = dsTemp.Tables(0).Rows(0)

                'C190609 Mandatory Movement Change
                Dim strHdnPageQryStrVal As String = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(drTemp("MId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drTemp("ScrId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drTemp("MenuPath").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drTemp("AccessRights").Trim, "String")
                Dim strLink As String = FnChkDBNull(drTemp("link").Trim, "String")
                Dim strMnuType As String = FnChkDBNull(drTemp("MnuType").Trim, "String")
                Dim strLinkUrl As String
                If strMnuType = "M" Then
                    strLinkUrl = strLink
                Else
                    strLinkUrl = strLink + "?ACR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) + "&MID=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) + "&SCR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "&MPT=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If
                HdnPageQryStrVal.Value = strHdnPageQryStrVal

                drTemp = Nothing
                Dim clientScript As String = "<SCRIPT language='javascript'>FnLinkUp('" + strLinkUrl + "')</SCRIPT>"
                RegisterStartupScript("UpMenu", clientScript)
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Top Send the user to Menu Page
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ProcBtnClose()
        Try
            Dim dsTemp As New DataSet
            dsTemp = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString,
                                        FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            If dsTemp.Tables.Count > 0 Then
                Dim drTemp As DataRow = dsTemp.Tables(0).Rows(0)
                'C190609 Mandatory Movement Change
                Dim strHdnPageQryStrVal As String = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(drTemp("MId").Trim, "String") + "|"

                HdnPageQryStrVal.Value += FnChkDBNull(drTemp("ScrId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drTemp("MenuPath").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drTemp("AccessRights").Trim, "String")
                Dim strLink As String = FnChkDBNull(drTemp("link").Trim, "String")
                Dim strMnuType As String = FnChkDBNull(drTemp("MnuType").Trim, "String")
                Dim strLinkUrl As String
                If strMnuType = "M" Then
                    strLinkUrl = strLink
                Else
                    strLinkUrl = strLink + "?ACR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) + "&MID=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) + "&SCR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "&MPT=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If
                HdnPageQryStrVal.Value = strHdnPageQryStrVal
                drTemp = Nothing
                Dim clientScript As String = "<SCRIPT language='javascript'>FnLinkUp('" + strLinkUrl + "')</SCRIPT>"
                RegisterStartupScript("CloseMenu", clientScript)
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Assigns entity variable values to Session Collection
    ''' </summary>
    ''' <remarks></remarks>
    ''' 
    Private Sub AsgnEntColintoStorage()
        Try
            Dim strScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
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
    ''' Collects entity variable values from Session Collection
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GetEntColFrmStorage()
        Try
            Dim strScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not Session(strScrId & "EntColl") Is Nothing Then
                ColnEntVar = Session(strScrId & "EntColl")
            Else
                procInitEntVar()
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Assigns dataset values to Session dataset
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub AsgnDsfldsintoSession()
        Try
            Dim strScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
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
    ''' Collects dataset values from Session dataset
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GetDsfldsFrmSession()
        Try
            Dim strScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not Session(strScrId & "Dsflds") Is Nothing Then
                dsFlds = Session(strScrId & "Dsflds")
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' To Refresh the Toolbar and values for current page
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ProcRefreshSessions()
        Try
            If Not IsNothing(Session("evUsrBrwLang")) Then
                strlang = CType(Session("evUsrBrwLang"), String)
            Else
                strlang = CType(Session("evBrDefLangId"), String)
            End If
            tdBusDt.InnerText = CType(Session("evBusnsDt"), String)
            sbDatePnl.InnerText = CType(Now.Date, String)
            FnRecModifyStatus(False)
            StrScrType = Request.QueryString("SCRTYP")

        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Bind values to Page Literal from Session
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ProcAsgnEntValues()
        Try

            HdnMenuID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            HdnScreenID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            tdMenuPath.InnerText = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            tdBankName.InnerText = CType(Session("evBnkName") & "-" & Session("evBrName"), String)
            LBLCmpName.Text = CType(Session("evCmpName"), String)
            tdPrdDesc.InnerText = CType(Session("evPrdDesc"), String)
            sbUsrPnl.InnerText = CType(Session("evUsrId") & "[" & Session("evJobRole") & "]", String)
        Catch
            Throw
        End Try
    End Sub
#End Region 'Completed

End Class
