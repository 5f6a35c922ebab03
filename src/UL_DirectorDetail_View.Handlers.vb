Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports TTDateFuncWeb
Imports TTTextWeb

'******************************************************************************
'* Name of the class          : UL_DirectorDetail_View                               *
'*                                                                            *
'* Purpose of the Form        : Maintaining Director Details                 *
'******************************************************************************
Partial Public Class UL_DirectorDetail_View
    Inherits System.Web.UI.Page

#Region "Changes from Pre render event"
    Private Sub Page_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreRender
        Dim strHdnVal As String
        Dim strScript As String

        Try
            ' The value read from the hidden field is the prefix for this page's session keys, so
            ' entries of other page instances are not touched.
            strHdnVal = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)

            ' On first load the navigation keys left behind by an earlier visit are removed, so
            ' the old parent toolbar action and called state do not carry over.
            If Not IsPostBack Then
                If Not (Session(strHdnVal & "PrntTlBarAXN") Is Nothing) Then
                    Session.Remove(strHdnVal & "PrntTlBarAXN")
                End If
                If Not (Session(strHdnVal & "CALLED") Is Nothing) Then
                    Session.Remove(strHdnVal & "CALLED")
                End If
            End If


            'Bug id 16281-If any control apart from toolbar then return to the original toolbar action
            If Not IsStartupScriptRegistered("ExecuteTask") = True Then
                ' This runs only if nothing in this request has registered "ExecuteTask" yet, so
                ' the task is not executed twice.
                FnExecuteTask(True)
            End If

            ' The concatenation builds a complete script block that calls fnOnProcessEnd after
            ' every render. Registering it under the fixed key "OnProcessEnd" adds it once per
            ' request.
            strScript = "<script language=JavaScript>"
            strScript += "fnOnProcessEnd();" & "<"
            strScript += "/script>"
            RegisterStartupScript("OnProcessEnd", strScript)
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            ' Inside the Catch block the Err object holds the number and description of ex. The
            ' exception is published before the redirect because Response.Redirect ends the
            ' response.
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#End Region

#Region "Toolbar server click"
    Private Sub btnToolHidden_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick
        Try
            'Its for processing left top toolbar icons
            FnToolbarActions(ToolTxt.Value.Trim, False)
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#End Region

#Region "btnHidden_ServerClick"
    '***************************************************************************** 
    '* Procedure Name : btnHidden_ServerClick
    '* Prameters      : ByVal sender As Object, ByVal e As System.EventArgs
    '* Purpose        : All the focus change event are handled here. All cases,
    '*                  first the focus change event is added to the child form
    '*                  array and then if there is any future or startup validation
    '*                  to write, in the case statement. startup validation means
    '*                  before going to the form section, future validation means
    '*                  before leaving the form section
    '******************************************************************************
    Private Sub btnHidden_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHidden.ServerClick

        Dim objRtnVal As Object
        Dim strOMSplValue As String
        Try
            ''Making hidden button server click disabling
            btnHidden.Attributes.Add("OnServerClick", "fnOnProcessStart();")


            ''Added for checking cyclomatic complexities
            objRtnVal = FnUIEventRtnFuncs("btnHidden", "ServerClick")
            ' Only "-1" lets processing go on to the DB values. Any other result shows the message
            ' page and leaves the handler.
            If objRtnVal <> "-1" Then
                ' The part after '#' names the control that btnHdnErrMsg_ServerClick gives focus
                ' to.
                Me.ViewState("IsFromEvent") = "True#btnHidden"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds) 'added for task OM
                Exit Sub
            End If

            ''Retrieving  DB value into Hidden dataset
            FnRetriveFromDs()

            ''''''Added to remove code from case 1. According to cyclomatic complexities
            FnAssgnSessValFrmOM()
            ' A non-empty value is script text. It is registered under the key "btnHidden" and
            ' ends the handler.
            If FnRtnColValue("evOMSplValue") <> "" Then
                strOMSplValue = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("btnHidden", strOMSplValue)
                Exit Sub
            End If
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region

#Region "GHU Hidden button server click"
    '***************************************************************************** 
    'Procedure Name : btnGHUHidden_ServerClick
    'Prameters      : ByVal sender As Object, ByVal e As System.EventArgs
    'Purpose        : When the toolbar actions are invoked from message window
    '               : This part will handle that cases
    '*****************************************************************************/
    Private Sub btnGHUHidden_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGHUHidden.ServerClick
        Try
            ' "1" resets both the current and previous toolbar actions to "Z" before returning to
            ' the previous action. The GHU toolbar action is then skipped.
            If HdnErrMsgvalue.Value = "1" Then   'Session violation Handling
                ToolTxt.Value = "Z"
                PrevToolTxt.Value = "Z"
                FnChangeToPreTBAction()
                Exit Sub
            End If
            FnGHUToolBarAction(ToolTxt.Value.Trim, False)
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#End Region

#Region "Parent Button Up state"
    '******************************************************************************
    '* Procedure     : BtnParent_ServerClick
    '* Executes      : When clicked on Button-Parent control
    '******************************************************************************     
    Private Sub BtnParent_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnParent.ServerClick
        Try

            ''While pressing down button, the event will be triggered for execting btn_up in following two condations.

            '*Condition 1: on press OK for any message window , if the OM action is move back to Parent Page Button Up State(N_UpBtnPage) 
            '*Condition 2: when back event is triggered from child page 
            '*Because any user trigger events are failing here(Save/Delete) so allowing only Exit(X)/Query(Q) action in these conditions


            ProcBtnUp()
            ' This is set only after ProcBtnUp returns. If ProcBtnUp throws, the session keeps its
            ' old value.
            Session("BtnTriggered") = "BtnParent"
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub

#End Region

#Region "Close button click procedure"
    '******************************************************************************
    '* Procedure     : BtnClose_ServerClick
    '* Executes      : Close button procedure
    '******************************************************************************
    Private Sub BtnClose_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnClose.ServerClick
        Try
            ProcBtnClose()
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub


#End Region

#Region "Submits the QueueDisplay page"
    '******************************************************************************
    '* Procedure     : BtnGetIt_ServerClick 
    '* Executes      : To Submits the Grid QueueDisplay page
    '******************************************************************************
    Private Sub btnGetIt_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGetIt.ServerClick
        Try
            FnGetIt()
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region

#Region "btnHdnErrMsg_ServerClick"
    '******************************************************************************
    '* Procedure Name:   btnHdnErrMsg_ServerClick
    '******************************************************************************/
    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
        Dim strValue As String
        Dim strSpl() As String
        Try
            strValue = HdnErrMsgvalue.Value
            ' "Y" means the user accepted the override. blnAllowOverride is a page field, so it
            ' lasts only for this request.
            If strValue = "Y" Then
                blnAllowOverride = True
                'If the Insert,Update,Delete opes are failed then change the operation tag to earlier action because operation tag has been changed to Query
                FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                ' True marks this as the re-run after an override. The toolbar click passes False.
                FnToolbarActions(ToolTxt.Value.Trim, True)
                ' Cleared so a later postback does not repeat the override.
                HdnErrMsgvalue.Value = ""
            Else
                'Condition to handle the Button up state 
                If ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    If IsChildPage = True Then
                        Session("BtnTriggered") = "BtnUp"
                    End If
                    ViewState("IsFromPostBack") = "False"
                    Exit Sub
                End If

                'Consition to handle the buttonbar btn5 ,btn6 and btn7 events
                If Not IsNothing(ViewState("IsFromEvent")) Then
                    ' The stored value has the form "flag#controlId", as written by
                    ' btnHidden_ServerClick ("True#btnHidden"). One part keeps the flag as it is.
                    ' Two parts keep only the flag and move focus to the named control. A value
                    ' with more than one '#' is left unchanged.
                    strSpl = ViewState("IsFromEvent").Split("#")
                    Select Case strSpl.Length
                        Case 0
                            ViewState("IsFromEvent") = "False"
                        Case 1
                            ViewState("IsFromEvent") = strSpl(0)
                        Case 2
                            ViewState("IsFromEvent") = strSpl(0)
                            SetFocus(strSpl(1))
                    End Select
                End If
                ' Only the exact value "True" counts as coming from an event. In that case the
                ' flag is reset to "False" and the toolbar is not rolled back. Any other value
                ' restores the previous toolbar action.
                If ViewState("IsFromEvent") <> "True" Then
                    ' This is reached when the toolbar action is "C" and the saved message (read
                    ' from ViewState, not from the StrRtnErrMsg field) is of type "Process". If
                    ' the page has a child, the current operation tag is kept and the previous
                    ' action is forced to "M".
                    If ToolTxt.Value = "C" Then
                        If FnIsMsgTypeExist(ViewState("StrRtnErrMsg"), UCase("Process")) = True Then
                            If blnHasChildPage = True Then
                                Me.ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag")
                                Me.ViewState("PreTBAction") = "M"
                            End If
                        End If

                    End If
                    ' Order matters here. Values are reloaded from the dataset first, then the
                    ' operation tag and toolbar text are set back to the previous action, and only
                    ' then is the record marked modified and the previous action applied.
                    FnRetriveFromDs()
                    FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                    ToolTxt.Value = ViewState("PreTBAction")
                    FnRecModifyStatus(True)
                    FnChangeToPreTBAction()
                Else
                    ViewState("IsFromEvent") = "False"
                End If
            End If
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub


#End Region

End Class
