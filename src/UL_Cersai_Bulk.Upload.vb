Imports System.IO
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.Services
Imports System.Web.Script.Serialization
Imports System.Data
Imports System.Data.OleDb
Imports System.Web.UI.HtmlControls
Imports System.Data.SqlClient
Imports System.Configuration
Imports System.Text

Partial Public Class UL_Cersai_Bulk
    Inherits System.Web.UI.Page

    Private Sub BTNBtnSubmit_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNBtnSubmit.ServerClick
        Dim ScriptErr As String

        Dim ErrorLocation As String = ConfigurationSettings.AppSettings.GetValues("ErrorFilePath")(0)
        ErrorLocation = Server.MapPath(ErrorLocation)
        Try
            If CBOPurpose.Text = "" Then
                ScriptErr = "<SCRIPT language='javascript'>alert('Enter Valid purpose');</SCRIPT>"
                RegisterStartupScript("CloseMenu", ScriptErr)
                Exit Try
            End If
            If Fil_ECS1.HasFile Then
                Dim filename As String = Path.GetFileName(Fil_ECS1.PostedFile.FileName)
                Dim extension As String = Path.GetExtension(Fil_ECS1.PostedFile.FileName).ToLowerInvariant()

                If extension <> ".xls" AndAlso extension <> ".xlsx" Then
                    ScriptErr = "<SCRIPT language='javascript'>alert('Excel is not in Correct Format');</SCRIPT>"
                    RegisterStartupScript("CloseMenu", ScriptErr)
                    Exit Try
                End If

                Dim excelLocation As String = ConfigurationSettings.AppSettings.GetValues("ExcelSavePath")(0)

                fileLocation = Server.MapPath(excelLocation & Guid.NewGuid().ToString("N") & extension)
                Fil_ECS1.SaveAs(fileLocation)

                If extension = ".xls" Then
                    connectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & fileLocation & ";Extended Properties=""Excel 8.0;HDR=Yes;IMEX=2"""
                    flag1 = "1"
                ElseIf extension = ".xlsx" Then
                    connectionString = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & fileLocation & ";Extended Properties=""Excel 12.0;HDR=Yes;IMEX=2"""
                    flag1 = "-1"
                End If
                Session("flag") = flag1
                Session("filename") = filename
                Session("filelocation") = fileLocation

                flag = Session("flag")
                Dim connection As OleDbConnection = New OleDbConnection(connectionString)
                cmd.CommandType = CommandType.Text
                cmd1.CommandType = CommandType.Text
                cmd.Connection = connection
                cmd1.Connection = connection
                Dim adapter As OleDbDataAdapter = New OleDbDataAdapter(cmd)
                CycleId = CBOPurpose.SelectedItem.Value.ToString

                Try
                    connection.Open()
                    DCBOPurpose.Text = fileLocation
                    Dim fileNameText As String = DCBOPurpose.Text
                    Dim dt As DataTable = connection.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, Nothing)
                    Dim sheet1 As String = dt.Rows(0)("Table_Name").ToString()
                    cmd.CommandText = "Select [AcctID],[SecID],[PropID] from [" & sheet1 & "] where  [AcctID]<>Null OR[SecID]<>Null OR[PropID]"

                    adapter.SelectCommand = cmd
                    adapter.Fill(dtExcelRecords)
                    adapter.Fill(ds)

                    FnAssignToDataset()
                    FnRetriveFromDs()

                    Dim StrRtnArr() As String
                    StrRtnArr = objDal.FnInsertData(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), fileNameText, flag, filename)
                    If StrRtnArr(0) = -1 Then
                        Dim strArr() As String
                        strArr = objOMan.FnCallUpdateEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), "BTNBtnGen", "ServerClick", filename, blnAllowOverride)
                        StrRtnErrMsg = objXmlMsg.FuncAppendMessage(StrErrMsg, "P006", "Process", objTdll.FNReadResource("P006", strlang, "MSG"), "")
                        FnShowMsgPage("N", False)
                        fileflag = "1"
                        FnShowMsgPage("E", True)

                        FnClearCtls()
                        FnClearDataset()
                    Else
                        StrRtnErrMsg = objXmlMsg.FuncAppendMessage(StrErrMsg, "V575", "Validation", objTdll.FNReadResource("V575", strlang, "MSG"), "")
                        FnShowMsgPage("N", False)
                        HdnErrMsgTxt.Value = "-1"
                        FnShowMsgPage("E", True)
                    End If

                    connection.Close()
                Catch ex As Exception
                    connection.Close()
                    fileflag = "1"
                    ExceptionManager.Publish(ex)
                    Dim script1 As String = "<SCRIPT language='javascript'>alert('Excel is not in Correct Format');</SCRIPT>"
                    RegisterStartupScript("CloseMenu", script1)

                Finally
                    connection.Close()
                    If fileflag = "1" Then
                        FileToDelete = fileLocation
                        If System.IO.File.Exists(FileToDelete) = True Then
                            System.IO.File.Delete(FileToDelete)

                        End If

                    End If

                End Try

            End If
        Catch ex As IOException
            Dim script As String = "<SCRIPT language='javascript'>alert('This File is already in Use');</SCRIPT>"
            RegisterStartupScript("CloseMenu", script)
        Catch ex As Exception When Not TypeOf ex Is System.Threading.ThreadAbortException
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        Finally
            If fileflag = "1" Then
                FileToDelete = fileLocation
                If System.IO.File.Exists(FileToDelete) = True Then
                    System.IO.File.Delete(FileToDelete)

                End If
            End If
        End Try
    End Sub
    Sub ExportToExcel()
        Dim opArr() As String, ds As DataSet
        Dim dt As DataTable
        Dim filename As String = Session("filename")
        opArr = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), "BTNBtnGen", "ServerClick", filename, blnAllowOverride)
        ds = objTdll.FnXMLToDS(opArr(1), "")
        dt = ds.Tables(0)

        Context.Response.Clear()

        If (dt.Rows.Count > 0) Then
            Dim stringWrite As New System.IO.StringWriter()
            Dim htmlWrite As New HtmlTextWriter(stringWrite)
            Dim dg As New DataGrid()
            dg.DataSource = dt
            dg.DataBind()

            filename = filename.Replace("xlsx", "csv")
            filename = filename.Replace("xls", "csv")
            dg.RenderControl(htmlWrite)

            Response.Clear()
            Response.Buffer = True
            Response.AddHeader("content-disposition", "attachment;filename=" + filename + "")
            Response.Charset = ""
            Response.ContentType = "application/text"

            Dim sb As New StringBuilder()
            For loopCntr As Integer = 0 To dt.Columns.Count - 1
                sb.Append(dt.Columns(loopCntr).ColumnName + ","c)
            Next
            'append new line
            sb.Append(vbCr & vbLf)
            For i As Integer = 0 To dt.Rows.Count - 1
                For k As Integer = 0 To dt.Columns.Count - 1
                    sb.Append(dt.Rows(i)(k).ToString().Replace(",", ";") & ","c)
                Next
                'append new line
                sb.Append(vbCr & vbLf)
            Next
            Response.Output.Write(sb.ToString())
            Response.Flush()
            Response.[End]()
        End If
    End Sub

End Class
