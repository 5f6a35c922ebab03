Imports System.Data.OleDb
Imports System.IO
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Text
Imports WELNONOFRW


Partial Public Class UL_Enquire
    Inherits System.Web.UI.Page

    Private Sub BTNBtnGen_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNBtnGen.ServerClick
        Dim strMsg As String

        If CBOPurpose.Text = "" Or TTDValuedt.Text = "" Then
            strMsg = "<SCRIPT language='javascript'>" & "alert('Enter valuedate,CycleID');" & "</SCRIPT>"
            RegisterStartupScript("CloseMenu", strMsg)
            BTNBtnGen.Disabled = False
        Else

            connectionString = FnBuildExcelConnectionString("Microsoft.ACE.OLEDB.12.0", Convert.ToString(Session("filelocation")), "Excel 12.0;HDR=Yes;IMEX=2")
            Dim filepath As String
            filepath = Convert.ToString(Session("filelocation"))
            Dim filename As String
            filename = CType(Session("filename"), String)
            flag = CType(Session("flag"), String)
            CycleId = CBOPurpose.SelectedItem.Value.ToString()
            valuedt = TTDValuedt.Text
            If flag = "1" Then
                connectionString = FnBuildExcelConnectionString("Microsoft.Jet.OLEDB.4.0", filepath, "Excel 8.0;HDR=Yes;IMEX=2")
            ElseIf flag = "-1" Then
                connectionString = FnBuildExcelConnectionString("Microsoft.ACE.OLEDB.12.0", filepath, "Excel 12.0;HDR=Yes;IMEX=2")
                flag1 = "-1"
            End If

            Dim objConnection As New OleDbConnection(connectionString)
            cmd.CommandType = CommandType.Text
            cmd.Connection = objConnection
            Dim objDataAdapter As New OleDbDataAdapter(cmd)
            Try
                objConnection.Open()
                Dim objDataTable As DataTable = objConnection.GetOleDbSchemaTable(System.Data.OleDb.OleDbSchemaGuid.Tables, Nothing)
                Dim currentSheet As String = objDataTable.Rows(0).Item("Table_Name").ToString()
                cmd.CommandText = "Select [AcctID],[FromDt],[ToDt] from [" & currentSheet & "]  where   [AcctID]<>Null OR [FromDt]<>Null OR [ToDt]<>Null"
                objDataAdapter.SelectCommand = cmd
                objDataAdapter.Fill(dtExcelRecords)
                objDataAdapter.Fill(ds)

                FnAssignToDataset()
                FnRetriveFromDs()
                'Call Business object method to insert data into data base 
                strXmlmsg = CType(objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), "BTNBtnGen", "ServerClick", CType(blnAllowOverride, String)), String())
                Dim strError() As String
                strError = objDal.FnInsertData(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), filepath, flag, filename)
                If strError(0) = -1 Then
                    StrRtnErrMsg = objXmlMsg.FuncAppendMessage(StrErrMsg, "P006", "Process", objTdll.FNReadResource("P006", strlang, "MSG"), "")
                    FnShowMsgPage("N", False)
                Else
                    StrRtnErrMsg = objXmlMsg.FuncAppendMessage(StrErrMsg, "V575", "Validation", objTdll.FNReadResource("V575", strlang, "MSG"), "")
                    FnShowMsgPage("N", False)
                End If
                'Make the fields empty after insertion of the data

                FnClearCtls()

                FileToDelete = CType(Session("filelocation"), String)
                objConnection.Close()
            Catch ex As Exception
                ExceptionManager.Publish(ex)
                objConnection.Close()
                FileToDelete = CType(Session("filelocation"), String)
                Dim strMsg1 As String
                strMsg1 = "<SCRIPT language='javascript'>" & "alert('Excel is not in Correct Format');" & "</SCRIPT>"
                RegisterStartupScript("CloseMenu", strMsg1)
            End Try

            If File.Exists(FileToDelete) Then
                File.Delete(FileToDelete)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Saves the chosen workbook under ExcelSavePath and keeps its path (Session "filelocation", shown in
    ''' DCBOPurpose), name and kind (flag "1" for .xls, "-1" for .xlsx) for BTNBtnGen, which reads it.
    ''' </summary>
    Private Sub BTNBtnSubmit_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTNBtnSubmit.ServerClick
        Try
            If CBOPurpose.Text = "" Then
                RegisterStartupScript("CloseMenu", "<SCRIPT language='javascript'>alert('Enter Valid purpose');</SCRIPT>")
            ElseIf Fil_ECS1.HasFile Then
                Dim filename As String = Path.GetFileName(Fil_ECS1.PostedFile.FileName)
                Dim extension As String = Path.GetExtension(Fil_ECS1.PostedFile.FileName).ToLowerInvariant()
                If extension <> ".xls" AndAlso extension <> ".xlsx" Then
                    RegisterStartupScript("CloseMenu", "<SCRIPT language='javascript'>alert('Excel is not in Correct Format');</SCRIPT>")
                    Exit Sub
                End If
                fileLocation = Server.MapPath(System.Configuration.ConfigurationManager.AppSettings("ExcelSavePath") & Guid.NewGuid().ToString("N") & extension)
                Fil_ECS1.SaveAs(fileLocation)
                Session("flag") = IIf(extension = ".xls", "1", "-1")
                Session("filename") = filename
                Session("filelocation") = fileLocation
                DCBOPurpose.Text = fileLocation
            End If
        Catch ex As IOException
            RegisterStartupScript("CloseMenu", "<SCRIPT language='javascript'>alert('This File is already in Use');</SCRIPT>")
        Catch ex As Exception When Not TypeOf ex Is System.Threading.ThreadAbortException
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Shared Function FnBuildExcelConnectionString(ByVal provider As String, ByVal dataSource As String, ByVal extendedProperties As String) As String
        Dim builder As New OleDbConnectionStringBuilder()
        builder.Provider = provider
        builder.DataSource = dataSource
        builder("Extended Properties") = extendedProperties
        Return builder.ConnectionString
    End Function

    Public Sub ExportToExcel()
        Dim filename As String = CType(Session("filename"), String)
        Dim dsExport As DataSet
        Dim dtExport As DataTable
        Dim strResult() As String = CType(objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), "BTNBtnGen", "ServerClick", filename, blnAllowOverride), String())
        dsExport = objTdll.FnXMLToDS(strResult(1), "")
        dtExport = dsExport.Tables(0)
        Context.Response.Clear()
        If dtExport.Rows.Count > 0 Then
            Dim grid As DataGrid
            Dim htmlWriter As HtmlTextWriter
            Dim sb As StringBuilder
            Dim sw As New StringWriter()
            htmlWriter = New HtmlTextWriter(sw)
            grid = New DataGrid()
            grid.DataSource = dtExport
            grid.DataBind()
            filename = filename.Replace("xlsx", "csv")
            filename = filename.Replace("xls", "csv")
            grid.RenderControl(htmlWriter)
            Response.Clear()
            Response.Buffer = True
            Response.AddHeader("content-disposition", "attachment;filename=" & filename & "")
            Response.Charset = ""
            Response.ContentType = "application/text"
            sb = New StringBuilder()
            Dim i, j, k As Integer
            For i = 0 To dtExport.Columns.Count - 1
                sb.Append(dtExport.Columns(i).ColumnName & ",")
            Next
            sb.Append(vbCrLf)
            For j = 0 To dtExport.Rows.Count - 1
                For k = 0 To dtExport.Columns.Count - 1
                    sb.Append(dtExport.Rows(j)(k).ToString().Replace(",", ";") & ",")
                Next
                sb.Append(vbCrLf)
            Next
            Response.Output.Write(sb.ToString())
            Response.Flush()
            Response.End()
        End If
    End Sub
End Class
