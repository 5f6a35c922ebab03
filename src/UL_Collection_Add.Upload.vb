Imports System.Data
Imports System.IO
Imports System.Web
Imports System.Web.HttpServerUtility
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Text
Imports System.Web.UI.WebControls
Imports System.Web.UI
Imports System.Data.OleDb
Imports System.Configuration
Imports System.Web.Mail

Partial Public Class UL_Collection_Add
    Inherits System.Web.UI.Page

    Private Sub BTNBtnSubmit_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTNBtnSubmit.ServerClick
        Dim relativePath As String = System.Configuration.ConfigurationSettings.AppSettings.GetValues("ErrorFilePath")(0)
        Dim filePath As String = Me.Server.MapPath(relativePath)

        Try

            If CBOPurpose.Text = "" Then
                Dim msg As String = "<SCRIPT language='javascript'>alert('Enter Valid purpose');</SCRIPT>"
                Me.RegisterStartupScript("CloseMenu", msg)

            ElseIf (Fil_ECS1.HasFile) Then

                Dim FileName As String = System.IO.Path.GetFileName(Fil_ECS1.PostedFile.FileName)

                Dim Extension As String = System.IO.Path.GetExtension(Fil_ECS1.PostedFile.FileName).ToLowerInvariant()

                If Extension <> ".xls" AndAlso Extension <> ".xlsx" Then
                    Dim msgFormat As String = "<SCRIPT language='javascript'>alert('Excel is not in Correct Format');</SCRIPT>"
                    Me.RegisterStartupScript("CloseMenu", msgFormat)
                    Exit Sub
                End If

                Dim filepathsave As String = System.Configuration.ConfigurationSettings.AppSettings.GetValues("ExcelSavePath")(0)
                Me.fileLocation = Me.Server.MapPath(filepathsave & Guid.NewGuid().ToString("N") & Extension)

                Fil_ECS1.SaveAs(fileLocation)

                If Extension = ".xls" Then
                    Me.connectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & fileLocation & ";Extended Properties=""" & "Excel 8.0;HDR=Yes;IMEX=2" & """"
                    Me.flag1 = Convert.ToString("1")

                ElseIf Extension = ".xlsx" Then
                    Me.connectionString = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & fileLocation & ";Extended Properties=""" & "Excel 12.0;HDR=Yes;IMEX=2" & """"
                    Me.flag1 = Convert.ToString("-1")
                End If

                Session("flag") = flag1

                Session("filename") = FileName
                Session("filelocation") = fileLocation
                flag = Session("flag")
                Dim con As OleDbConnection = New OleDbConnection(connectionString)
                cmd.CommandType = CommandType.Text
                cmd1.CommandType = CommandType.Text
                cmd.Connection = con
                cmd1.Connection = con
                Dim da As OleDbDataAdapter = New OleDbDataAdapter(cmd)
                CycleId = CBOPurpose.SelectedItem.Value.ToString
                Try
                    con.Open()
                    Me.DCBOPurpose.Text = fileLocation
                    Dim strFilePath As String = DCBOPurpose.Text
                    Dim dtGetExcelName As DataTable = con.GetOleDbSchemaTable(System.Data.OleDb.OleDbSchemaGuid.Tables, Nothing)
                    Dim StrTable As String = dtGetExcelName.Rows(0)("Table_Name").ToString()
                    cmd.CommandText = "Select [AcctID],[FromDt],[ToDt] from [" & StrTable & "] where  [AcctID]<>Null OR [FromDt]<>Null OR [ToDt]<>Null"

                    da.SelectCommand = cmd
                    da.Fill(dtExcelRecords)
                    da.Fill(ds)

                    FnAssignToDataset()
                    FnRetriveFromDs()
                    Dim arrStrTmp() As String = objDal.FnInsertData(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), strFilePath, flag, FileName)
                    If arrStrTmp(0) = -1 Then
                        ExportToExcel()
                        StrRtnErrMsg = objXmlMsg.FuncAppendMessage(StrErrMsg, "P006", "Process", objTdll.FNReadResource("P006", strlang, "MSG"), "")
                        FnShowMsgPage("N", False)
                        fileflag = Convert.ToString("1")
                        FnShowMsgPage("E", True)
                        FnClearCtls()
                        FnClearDataset()
                    Else
                        StrRtnErrMsg = objXmlMsg.FuncAppendMessage(StrErrMsg, "V575", "Validation", objTdll.FNReadResource("V575", strlang, "MSG"), "")
                        FnShowMsgPage("N", False)
                        HdnErrMsgTxt.Value = "-1"
                        FnShowMsgPage("E", True)
                    End If


                    con.Close()
                Catch ex As Exception
                    con.Close()
                    fileflag = Convert.ToString("1")
                    If Not TypeOf ex Is System.Threading.ThreadAbortException Then ExceptionManager.Publish(ex)
                    Dim msg As String = "<SCRIPT language='javascript'>alert('Excel is not in Correct Format');</SCRIPT>"
                    Me.RegisterStartupScript("CloseMenu", msg)
                Finally

                    con.Close()
                    If fileflag = "1" Then
                        FileToDelete = fileLocation
                        If System.IO.File.Exists(FileToDelete) Then
                            System.IO.File.Delete(FileToDelete)
                        End If
                    End If
                End Try
            End If
        Catch ex As IOException

            Dim msg As String = "<SCRIPT language='javascript'>alert('This File is already in Use');</SCRIPT>"
            Me.RegisterStartupScript("CloseMenu", msg)
        Catch ex As Exception When Not TypeOf ex Is System.Threading.ThreadAbortException
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        Finally
            If fileflag = "1" Then
                FileToDelete = fileLocation
                If System.IO.File.Exists(FileToDelete) Then
                    System.IO.File.Delete(FileToDelete)
                End If
            End If

        End Try


    End Sub

    Public Sub ExportToExcel()


        Dim FileName As String = Convert.ToString(Session("filename"))
        Dim arrStrTmp() As String = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), "BTNBtnGen", "ServerClick", FileName, blnAllowOverride)
        Dim ds1 = objTdll.FnXMLToDS(arrStrTmp(1), "")
        Dim dt As DataTable = ds1.Tables(0)

        Context.Response.Clear()

        If dt.Rows.Count > 0 Then

            Dim stringWriter As New StringWriter()
            Dim htmlTextWriter As New HtmlTextWriter(stringWriter)

            'Creates a new datagrid and binds the data table to it
            Dim dtgrdExportToExcel As New DataGrid

            dtgrdExportToExcel.DataSource = dt
            dtgrdExportToExcel.DataBind()


            FileName = Path.ChangeExtension(FileName, "csv")

            dtgrdExportToExcel.RenderControl(htmlTextWriter)

            'Write the response as a file that contains the exported information
            Response.Clear()
            Response.Buffer = True
            Response.AddHeader("content-disposition", "attachment;filename=" & FileName & "")
            Response.Charset = ""
            Response.ContentType = "application/text"

            'Writes the output to the file and sends it to the user

            Dim htwrite As StringBuilder = New StringBuilder()
            For i As Integer = 0 To dt.Columns.Count - 1
                htwrite.Append(dt.Columns(i).ColumnName & ",")

            Next

            htwrite.Append(vbCr & vbLf)

            For i As Integer = 0 To dt.Rows.Count - 1
                For J As Integer = 0 To dt.Columns.Count - 1
                    htwrite.Append(dt.Rows(i)(J).ToString.Replace(",", ";") & ",")
                Next
                htwrite.Append(vbCr & vbLf)
            Next

            Response.Output.Write(htwrite.ToString)
            Response.Flush()

            Response.End()

        End If

    End Sub

End Class
