Option Strict Off
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Math
Imports System.IO
Imports System.Data.OleDb
Imports System.Web
Imports System.Web.UI.Page
Imports System.Text
Imports System.Configuration
Imports System.Web.Configuration
Imports WELNONOFRW.FRW
Imports WELNONO.OM_CustInfo
Imports WELNONO.DAL_CustInfo
Partial Public Class UL_Nach_umnrno
    Inherits System.Web.UI.Page
#Region "EVENT HANDLER"

#End Region

#Region "EVENT HANDLER"

#End Region

#Region "ObjectMapping"

#End Region


    Private Sub BTNBtnGen_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNBtnGen.ServerClick
        If CBOPurpose.Text = "" Or TTDValuedt.Text = "" Then
            Dim message As String = "<SCRIPT language='javascript'>alert('Enter valuedate,CycleID');</SCRIPT>"
            RegisterStartupScript("CloseMenu", message)
            BTNBtnGen.Disabled = False
            Exit Sub
        End If

        If Not FnIsInUploadFolder(DCBOPurpose.Text) Then
            Dim message As String = "<SCRIPT language='javascript'>alert('Excel is not in Correct Format');</SCRIPT>"
            RegisterStartupScript("CloseMenu", message)
            BTNBtnGen.Disabled = False
            Exit Sub
        End If

        connectionString = FnExcelConnectionString("Microsoft.ACE.OLEDB.12.0", DCBOPurpose.Text, "Excel 12.0;HDR=Yes;IMEX=2")
        Dim PurposeText As String = DCBOPurpose.Text
        Dim FileName As String = Session("filename")
        flag = Session("flag")
        CycleId = CBOPurpose.SelectedItem.Value.ToString
        valuedt = TTDValuedt.Text

        If flag = "1" Then
            connectionString = FnExcelConnectionString("Microsoft.Jet.OLEDB.4.0", DCBOPurpose.Text, "Excel 8.0;HDR=Yes;IMEX=2")
        ElseIf flag = "-1" Then
            connectionString = FnExcelConnectionString("Microsoft.ACE.OLEDB.12.0", DCBOPurpose.Text, "Excel 12.0;HDR=Yes;IMEX=2")
            flag1 = "-1"
        End If
        Dim MyConnection As System.Data.OleDb.OleDbConnection
        Dim MyCommand As System.Data.OleDb.OleDbDataAdapter
        MyConnection = New System.Data.OleDb.OleDbConnection(connectionString)
        cmd.CommandType = CommandType.Text
        cmd.Connection = MyConnection
        MyCommand = New System.Data.OleDb.OleDbDataAdapter(cmd)
        Try
            MyConnection.Open()

            Dim dbSchema As DataTable = MyConnection.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, Nothing)
            Dim tableName As String = dbSchema.Rows(0)("Table_Name").ToString
            cmd.CommandText = "Select [SLNo],[ConsumerReferenceNumber],[AccountHolderName],[UMNRno],[MandateStatus]  from [" & tableName & "] where [ConsumerReferenceNumber]<>Null OR  [AccountHolderName]<>Null OR [UMNRno]<>Null OR [MandateStatus]<>Null"

            MyCommand.SelectCommand = cmd
            MyCommand.Fill(dtExcelRecords)

            MyCommand.Fill(ds)

            FnAssignToDataset()
            FnRetriveFromDs()
            strXmlmsg = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), "BTNBtnGen", "ServerClick", blnAllowOverride, False)
            Dim StrRtnArr As String()
            StrRtnArr = objDal.FnInsertData(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), PurposeText, flag, FileName)
            If StrRtnArr(0) = -1 Then
                StrRtnErrMsg = objXmlMsg.FuncAppendMessage(StrErrMsg, "P006", "Process", objTdll.FNReadResource("P006", strlang, "MSG"), "")
                FnShowMsgPage("N", False)
            Else
                StrRtnErrMsg = objXmlMsg.FuncAppendMessage(StrErrMsg, "V575", "Validation", objTdll.FNReadResource("V575", strlang, "MSG"), "")
                FnShowMsgPage("N", False)
            End If
            FnClearCtls()
            FileToDelete = Session("filelocation")
            MyConnection.Close()
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            MyConnection.Close()
            FileToDelete = Session("filelocation")
            Dim message As String = "<SCRIPT language='javascript'>alert('Excel is not in Correct Format');</SCRIPT>"
            RegisterStartupScript("CloseMenu", message)
        End Try
        If File.Exists(FileToDelete) Then

            File.Delete(FileToDelete)

        End If
    End Sub



    Private Sub BTNBtnSubmit_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNBtnSubmit.ServerClick
        Dim strErrorPath() As String = ConfigurationSettings.AppSettings.GetValues("ErrorFilePath")
        Dim ErrorPath As String = (strErrorPath(0))
        ErrorPath = Server.MapPath(ErrorPath)
        Try


            If CBOPurpose.Text = "" Then
                Dim message As String = "<SCRIPT language='javascript'>alert('Enter Valid purpose');</SCRIPT>"
                RegisterStartupScript("CloseMenu", message)
                Exit Sub
            End If
            If Fil_ECS1.HasFile Then

                Dim fileName As String = Path.GetFileName(Fil_ECS1.PostedFile.FileName)
                Dim FileExtension As String = Path.GetExtension(Fil_ECS1.PostedFile.FileName).ToLowerInvariant()
                If FileExtension <> ".xls" AndAlso FileExtension <> ".xlsx" Then
                    Dim message As String = "<SCRIPT language='javascript'>alert('Excel is not in Correct Format');</SCRIPT>"
                    RegisterStartupScript("CloseMenu", message)
                    Exit Sub
                End If
                Dim strExlsavePath() As String = ConfigurationSettings.AppSettings.GetValues("ExcelSavePath")
                Dim ExlsavePath As String = (strExlsavePath(0))
                fileLocation = (Server.MapPath(ExlsavePath & Guid.NewGuid().ToString("N") & FileExtension))
                Fil_ECS1.SaveAs(fileLocation)
                If FileExtension = ".xls" Then
                    connectionString = FnExcelConnectionString("Microsoft.Jet.OLEDB.4.0", fileLocation, "Excel 8.0;HDR=Yes;IMEX=2")
                    flag1 = "1"
                ElseIf FileExtension = ".xlsx" Then
                    connectionString = FnExcelConnectionString("Microsoft.ACE.OLEDB.12.0", fileLocation, "Excel 12.0;HDR=Yes;IMEX=2")
                    flag1 = "-1"
                End If

                Session("flag") = flag1
                Session("filename") = fileName
                Session("filelocation") = fileLocation

                flag = Session("flag")
                Dim MyConnection As System.Data.OleDb.OleDbConnection
                Dim MyCommand As System.Data.OleDb.OleDbDataAdapter
                MyConnection = New System.Data.OleDb.OleDbConnection(connectionString)
                cmd.CommandType = CommandType.Text
                cmd1.CommandType = CommandType.Text
                cmd.Connection = MyConnection
                cmd1.Connection = MyConnection
                MyCommand = New System.Data.OleDb.OleDbDataAdapter(cmd)
                CycleId = CBOPurpose.SelectedItem.Value.ToString
                Try
                    MyConnection.Open()
                    DCBOPurpose.Text = fileLocation
                    Dim PurposeText As String = DCBOPurpose.Text
                    Dim dbSchema As DataTable = MyConnection.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, Nothing)
                    Dim tableName As String = dbSchema.Rows(0)("Table_Name").ToString
                    cmd.CommandText = "Select [SLNo],[ConsumerReferenceNumber],[AccountHolderName],[UMNRno],[MandateStatus]  from [" & tableName & "] where [ConsumerReferenceNumber]<>Null OR  [AccountHolderName]<>Null OR [UMNRno]<>Null OR [MandateStatus]<>Null"

                    MyCommand.SelectCommand = cmd
                    MyCommand.Fill(dtExcelRecords)

                    MyCommand.Fill(ds)

                    FnAssignToDataset()
                    FnRetriveFromDs()

                    Dim StrRtnArr As String()
                    StrRtnArr = objDal.FnInsertData(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), PurposeText, flag, fileName)
                    If StrRtnArr(0) = -1 Then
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

                    MyConnection.Close()

                Catch ex As Exception
                    MyConnection.Close()
                    fileflag = "1"
                    If Not TypeOf ex Is System.Threading.ThreadAbortException Then ExceptionManager.Publish(ex)
                    Dim message As String = "<SCRIPT language='javascript'>alert('Excel is not in Correct Format');</SCRIPT>"
                    RegisterStartupScript("CloseMenu", message)
                Finally

                    MyConnection.Close()

                    If fileflag = "1" Then
                        FileToDelete = (fileLocation)
                        If File.Exists(FileToDelete) Then
                            File.Delete(FileToDelete)
                        End If
                    End If
                End Try

            End If
        Catch exx As IOException
            Dim message As String = "<SCRIPT language='javascript'>alert('This File is already in Use');</SCRIPT>"
            RegisterStartupScript("CloseMenu", message)
        Catch ex As Exception When Not TypeOf ex Is System.Threading.ThreadAbortException
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        Finally

            If fileflag = "1" Then
                FileToDelete = (fileLocation)
                If File.Exists(FileToDelete) Then
                    File.Delete(FileToDelete)
                End If
            End If
        End Try

    End Sub

    Private Shared Function FnExcelConnectionString(ByVal provider As String, ByVal dataSource As String, ByVal extendedProperties As String) As String
        Dim builder As New OleDbConnectionStringBuilder()
        builder.Provider = provider
        builder.DataSource = dataSource
        builder("Extended Properties") = extendedProperties
        Return builder.ConnectionString
    End Function

    Private Function FnIsInUploadFolder(ByVal filePath As String) As Boolean
        Try
            Dim strExlsavePath() As String = ConfigurationSettings.AppSettings.GetValues("ExcelSavePath")
            Dim saveFolder As String = Path.GetDirectoryName(Path.GetFullPath(Server.MapPath(strExlsavePath(0) & "x.xls")))
            Dim fileFolder As String = Path.GetDirectoryName(Path.GetFullPath(filePath))
            Return String.Equals(saveFolder, fileFolder, StringComparison.OrdinalIgnoreCase)
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Sub ExportToExcel()
        Dim FileName As String = Session("filename")
        Dim strOutputXml As String()
        strOutputXml = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), "BTNBtnGen", "ServerClick", FileName, blnAllowOverride)
        Dim dsOutput As DataSet = objTdll.FnXMLToDS(strOutputXml(1), "")
        Dim dtOutput As DataTable = dsOutput.Tables(0)

        Context.Response.Clear()


        If (dtOutput.Rows.Count > 0) Then
            Dim sw As New StringWriter()
            Dim hw As New HtmlTextWriter(sw)
            Dim dgGrid = New System.Web.UI.WebControls.DataGrid

            dgGrid.DataSource = dtOutput
            dgGrid.DataBind()
            FileName = Path.ChangeExtension(FileName, "csv")
            dgGrid.RenderControl(hw)
            Response.Clear()
            Response.Buffer = True
            Response.AddHeader("content-disposition", "attachment;filename=" & FileName & "")
            Response.Charset = ""
            Response.ContentType = "application/text"
            Dim sb = New StringBuilder()

            For k = 0 To dtOutput.Columns.Count - 1
                'add separator
                sb.Append(dtOutput.Columns(k).ColumnName + ","c)

            Next
            'append new line
            sb.Append(vbCr & vbLf)

            For i = 0 To dtOutput.Rows.Count - 1
                For k = 0 To dtOutput.Columns.Count - 1
                    'add separator
                    sb.Append(dtOutput.Rows(i)(k).ToString().Replace(",", ";") + ","c)

                Next
                'append new line
                sb.Append(vbCr & vbLf)
            Next
            Response.Output.Write(sb.ToString())
            Response.Flush()
            Response.End()

        End If

    End Sub
End Class
