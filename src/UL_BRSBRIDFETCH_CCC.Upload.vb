Imports System.Text
Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Public Class UL_BRSBRIDFETCH_CCC
    Inherits System.Web.UI.Page
#Region "Global Declaration"
#If False Then
    Dim strXmlmsg() As String
#End If
#End Region

#Region "Generate Event"
    Private Sub BTNBtnGen_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNBtnGen.ServerClick
        If CBOPurpose.Text = "" Or TTDValuedt.Text = "" Then
            Dim strscript As String
            strscript = "<SCRIPT language='javascript'>alert('Enter valuedate,CycleID');</SCRIPT>"
            RegisterStartupScript("CloseMenu", strscript)
            BTNBtnGen.Disabled = False
        Else
            Dim file As String
            Dim strExcelPath, path As String
            Dim dt As DataTable
            strExcelPath = DCBOPurpose.Text
            If Not FnIsInExcelFolder(strExcelPath) Then
                Dim strmessage As String
                strmessage = "<SCRIPT language='javascript'>alert('Excel is not in Correct Format');</SCRIPT>"
                RegisterStartupScript("CloseMenu", strmessage)
                Exit Sub
            End If
            connectionString = FnExcelConnectionString("Microsoft.ACE.OLEDB.12.0", strExcelPath, "Excel 12.0")
            file = Session("filename")
            flag = Session("flag")
            CycleId = CBOPurpose.SelectedItem.Value.ToString()
            valuedt = TTDValuedt.Text
            If flag = "1" Then
                connectionString = FnExcelConnectionString("Microsoft.Jet.OLEDB.4.0", strExcelPath, "Excel 8.0")
            ElseIf flag = "-1" Then
                connectionString = FnExcelConnectionString("Microsoft.ACE.OLEDB.12.0", strExcelPath, "Excel 12.0")
                flag1 = "-1"
            End If

            Dim data As OleDb.OleDbConnection
            data = New OleDb.OleDbConnection(connectionString)
            cmd.CommandType = CommandType.Text
            cmd.Connection = data
            Dim da As OleDb.OleDbDataAdapter
            da = New OleDb.OleDbDataAdapter(cmd)
            Try
                data.Open()
                dt = data.GetOleDbSchemaTable(OleDb.OleDbSchemaGuid.Tables, Nothing)
                Dim sheetName As String = dt.Rows(0)("Table_Name").ToString()
                cmd.CommandText = "Select  [Transaction Date],[Value Date],[Cheque No.],[Description],[Transaction Branch Code],[Debit],[Credit],[Balance] from [" & sheetName & "]  where  [Transaction Date]<>Null OR [Transaction Branch Code]<>Null OR[Balance]<>Null"
                da.SelectCommand = cmd
                da.Fill(dtExcelRecords)
                da.Fill(ds)
                FnAssignToDataset()
                FnRetriveFromDs()
                strXmlmsg = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), "BTNBtnGen", "ServerClick", blnAllowOverride)
                Dim str() As String
                str = objDal.FnInsertData(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), strExcelPath, flag, file)
                If str(0) = -1 Then
                    StrRtnErrMsg = objXmlMsg.FuncAppendMessage(StrErrMsg, "P006", "Process", objTdll.FNReadResource("P006", strlang, "MSG"), "")
                    FnShowMsgPage("N", False)
                Else
                    StrRtnErrMsg = objXmlMsg.FuncAppendMessage(StrErrMsg, "V575", "Validation", objTdll.FNReadResource("V575", strlang, "MSG"), "")
                    FnShowMsgPage("N", False)
                End If
                FnClearCtls()
                FileToDelete = (Session("filelocation"))
                data.Close()
            Catch ex As Exception
                ExceptionManager.Publish(ex)
                data.Close()
                FileToDelete = (Session("filelocation"))
                Dim message As String

                message = "<SCRIPT language='javascript'>alert('Excel is not in Correct Format');</SCRIPT>"
                RegisterStartupScript("CloseMenu", message)
            End Try
        End If
        If IO.File.Exists(FileToDelete) Then
            IO.File.Delete(FileToDelete)
        End If
    End Sub
#End Region
#Region "Submit Event"
    Private Sub BTNBtnSubmit_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNBtnSubmit.ServerClick

        Dim strFilePath As String = System.Configuration.ConfigurationSettings.AppSettings.GetValues("ErrorFilePath")(0)
        strFilePath = Server.MapPath(strFilePath)
        Try
            If CBOPurpose.Text = "" Then
                Dim strscript As String
                strscript = "<SCRIPT language='javascript'>alert('Enter Valid purpose');</SCRIPT>"
                RegisterStartupScript("CloseMenu", strscript)
                Exit Sub
            Else
                If Fil_ECS1.HasFile Then
                    Dim FileName As String = IO.Path.GetFileName(Fil_ECS1.PostedFile.FileName)
                    Dim Extension As String = IO.Path.GetExtension(Fil_ECS1.PostedFile.FileName).ToLowerInvariant()
                    If Extension <> ".xls" AndAlso Extension <> ".xlsx" Then
                        Dim strscript As String
                        strscript = "<SCRIPT language='javascript'>alert('Excel is not in Correct Format');</SCRIPT>"
                        RegisterStartupScript("CloseMenu", strscript)
                        Exit Sub
                    End If
                    Dim FolderPath As String = System.Configuration.ConfigurationSettings.AppSettings.GetValues("ExcelSavePath")(0)
                    fileLocation = Server.MapPath(FolderPath & Guid.NewGuid().ToString("N") & Extension)
                    Fil_ECS1.SaveAs(fileLocation)


                    If Extension = ".xls" Then
                        connectionString = FnExcelConnectionString("Microsoft.Jet.OLEDB.4.0", fileLocation, "Excel 8.0")
                        flag1 = "1"
                    ElseIf Extension = ".xlsx" Then
                        connectionString = FnExcelConnectionString("Microsoft.ACE.OLEDB.12.0", fileLocation, "Excel 12.0")
                        flag1 = "-1"
                    End If
                    Session("flag") = flag1
                    Session("filename") = FileName
                    Session("filelocation") = fileLocation
                    flag = Session("flag")

                    Dim data As OleDb.OleDbConnection
                    data = New OleDb.OleDbConnection(connectionString)
                    cmd.CommandType = CommandType.Text
                    cmd1.CommandType = CommandType.Text
                    cmd.Connection = data
                    cmd1.Connection = data
                    Dim ht As OleDb.OleDbDataAdapter
                    ht = New OleDb.OleDbDataAdapter(cmd)
                    CycleId = CBOPurpose.SelectedItem.Value.ToString()
                    Try
                        data.Open()
                        DCBOPurpose.Text = fileLocation
                        Dim servername As String
                        servername = DCBOPurpose.Text
                        Dim dt As DataTable
                        dt = data.GetOleDbSchemaTable(OleDb.OleDbSchemaGuid.Tables, Nothing)
                        Dim sheetName As String = dt.Rows(0)("Table_Name").ToString()
                        cmd.CommandText = "Select [TransactionDate],[ValueDate],[ChequeNo],[Credit],[BranchCode],[Debit],[Balance],[Description] from [" & sheetName & "]  where  [ChequeNo]<>Null OR [Credit]<>Null"
                        ht.SelectCommand = cmd
                        ht.Fill(dtExcelRecords)
                        ht.Fill(ds)
                        FnAssignToDataset()
                        FnRetriveFromDs()
                        Dim str() As String
                        str = objDal.FnInsertData(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), servername, flag, FileName)
                        If str(0) = -1 Then
                            ExportToExcel()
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
                        data.Close()
                    Catch ex As Exception
                        data.Close()
                        fileflag = "1"
                        If Not TypeOf ex Is System.Threading.ThreadAbortException Then ExceptionManager.Publish(ex)
                        Dim message As String

                        message = "<SCRIPT language='javascript'>alert('Excel is not in Correct Format');</SCRIPT>"
                        RegisterStartupScript("CloseMenu", message)

                    Finally
                        data.Close()

                        If fileflag = "1" Then
                            FileToDelete = fileLocation
                            If IO.File.Exists(FileToDelete) Then
                                IO.File.Delete(FileToDelete)
                            End If

                        End If
                    End Try

                End If
            End If
        Catch ex As IO.IOException
            Dim message As String
            message = "<SCRIPT language='javascript'>alert('This File is already in Use');</SCRIPT>"
            RegisterStartupScript("CloseMenu", message)

        Catch ex As Exception When Not TypeOf ex Is System.Threading.ThreadAbortException
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        Finally

            If fileflag = "1" Then
                FileToDelete = fileLocation
                If IO.File.Exists(FileToDelete) Then
                    IO.File.Delete(FileToDelete)
                End If
            End If
        End Try

    End Sub
#End Region

    Sub ExportToExcel()
        Dim file As String = Session("filename")
        Dim strXmlmsg() As String
        Dim ds As DataSet
        Dim dt As DataTable
        strXmlmsg = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), "BTNBtnGen", "ServerClick", file, blnAllowOverride)
        ds = objTdll.FnXMLToDS(strXmlmsg(1), "")
        dt = ds.Tables(0)
        Context.Response.Clear()
        If dt.Rows.Count > 0 Then
            Dim stringWrite As New IO.StringWriter()
            Dim htmlWrite As New HtmlTextWriter(stringWrite)
            Dim dg As New DataGrid()
            dg.DataSource = dt
            dg.DataBind()

            file = IO.Path.ChangeExtension(file, "csv")
            dg.RenderControl(htmlWrite)
            Response.Clear()
            Response.Buffer = True
            Response.AddHeader("content-disposition", "attachment;filename=" & file & "")
            Response.Charset = ""
            Response.ContentType = "application/text"

            Dim sb As New StringBuilder()
            For k As Integer = 0 To dt.Columns.Count - 1
                'add separator
                sb.Append(dt.Columns(k).ColumnName + ",")
            Next
            'append new line
            sb.Append(vbCr & vbLf)
            For i As Integer = 0 To dt.Rows.Count - 1
                For k As Integer = 0 To dt.Columns.Count - 1
                    'add separator
                    sb.Append(dt.Rows(i)(k).ToString().Replace(",", ";") + ",")
                Next
                'append new line
                sb.Append(vbCr & vbLf)
            Next
            Response.Output.Write(sb.ToString())
            Response.Flush()
            Response.End()
        End If
    End Sub

    Private Function FnExcelConnectionString(ByVal strProvider As String, ByVal strSource As String, ByVal strVersion As String) As String
        Dim builder As New OleDb.OleDbConnectionStringBuilder()
        builder.Provider = strProvider
        builder.DataSource = strSource
        builder("Extended Properties") = strVersion & ";HDR=Yes;IMEX=2"
        Return builder.ConnectionString
    End Function

    Private Function FnIsInExcelFolder(ByVal strPath As String) As Boolean
        If String.IsNullOrEmpty(strPath) Then Return False
        Dim strBase As String
        Dim strFull As String
        Try
            strBase = IO.Path.GetFullPath(Server.MapPath(System.Configuration.ConfigurationSettings.AppSettings.GetValues("ExcelSavePath")(0)))
            strFull = IO.Path.GetFullPath(strPath)
        Catch ex As Exception
            Return False
        End Try
        If Not strFull.StartsWith(strBase, StringComparison.OrdinalIgnoreCase) Then Return False
        Dim strRest As String = strFull.Substring(strBase.Length)
        If Not strBase.EndsWith("\") AndAlso strRest.StartsWith("\") Then
            strRest = strRest.Substring(1)
        End If
        Return strRest.Length > 0 AndAlso strRest.IndexOfAny(New Char() {"\"c, "/"c}) < 0
    End Function

End Class
