''' <summary>
''' The reconciliation grid: the customers of the branch with their flag (column CDSC), as the middle
''' tier answers the upt event in the third element of its reply; save sends the rows shown back.
''' </summary>
Partial Public Class UL_CDSCRecon
    Inherits System.Web.UI.Page

    Private Sub GridBind()
        Dim StrRows As String = FnGridEvent("upt", "Click", "")
        Dim dsRows As New DataSet
        If StrRows <> "" Then dsRows.ReadXml(New System.IO.StringReader(StrRows), XmlReadMode.ReadSchema)
        If dsRows.Tables.Count = 0 Then Exit Sub
        grid1.DataSource = dsRows.Tables(0)
        grid1.DataBind()
        For IntRow As Integer = 0 To grid1.Rows.Count - 1
            Dim DrData As DataRow = dsRows.Tables(0).Rows(grid1.PageIndex * grid1.PageSize + IntRow)
            Dim ddlRow As DropDownList = TryCast(grid1.Rows(IntRow).FindControl("ddlcdsc"), DropDownList)
            If ddlRow.Items.FindByValue(FnChkDBNull(DrData("CDSC"), "String")) IsNot Nothing Then ddlRow.SelectedValue = FnChkDBNull(DrData("CDSC"), "String")
        Next
    End Sub

    Private Sub save_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles save.Click
        Try
            Dim dsRows As New DataSet("CDSC")
            Dim dtRows As DataTable = dsRows.Tables.Add("ROW")
            dtRows.Columns.Add("CusID")
            dtRows.Columns.Add("CDSC")
            For IntRow As Integer = 0 To grid1.Rows.Count - 1
                Dim ddlRow As DropDownList = TryCast(grid1.Rows(IntRow).FindControl("ddlcdsc"), DropDownList)
                dtRows.Rows.Add(grid1.DataKeys(IntRow).Value, ddlRow.SelectedValue)
            Next
            Using Wrt As New System.IO.StringWriter
                dsRows.WriteXml(Wrt, XmlWriteMode.WriteSchema)
                FnGridEvent("save", "Click", Wrt.ToString)
            End Using
            If FnIsMsgTypeExist(StrRtnErrMsg, UCase("Process")) Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                upt_Click(upt, e)
            End If
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>Sends the event with the rows (StrRows) to the middle tier; its refusals are shown. Returns the third element.</summary>
    Private Function FnGridEvent(ByVal CtlName As String, ByVal EventName As String, ByVal StrRows As String) As String
        FnAssignToDataset()
        FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
        Dim ValArray() As String = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, StrRows, blnAllowOverride)
        objXmlMsg.FuncGetXMLString(ValArray(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
        If ValArray(0) <> "-1" Then
            ViewState("IsFromEvent") = "True#" & CtlName
            FnShowMsgPage(ToolTxt.Value.Trim, False)
            Return ""
        End If
        Return ValArray(2)
    End Function

End Class
