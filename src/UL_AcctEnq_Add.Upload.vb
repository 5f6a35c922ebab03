Imports System.Data.OleDb
Imports System.IO
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports WELNONOFRW.FRW
Imports WELNONO.OM_CustInfo
Imports WELNONO.DAL_CustInfo

Partial Public Class UL_AcctEnq_Add
    Inherits System.Web.UI.Page

#If False Then
    Private Property strXmlmsg As String()
#End If

    Private Sub BTNBtnGen_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTNBtnGen.ServerClick
        Dim strAlert As String
        If CBOPurpose.Text = "" Or TTDValuedt.Text = "" Then
            strAlert = "<SCRIPT language='javascript'>alert('Enter valuedate,CycleID');</SCRIPT>"
            Page.RegisterStartupScript("CloseMenu", strAlert)
            BTNBtnGen.Disabled = False
        Else
            Dim xcn As OleDbConnection
            Dim da As OleDbDataAdapter

            connectionString = FnExcelConnectionString("Microsoft.ACE.OLEDB.12.0", Convert.ToString(Session("filelocation")), "Excel 12.0;HDR=Yes;IMEX=2")
            Dim filename As String = Convert.ToString(Session("filelocation"))
            Dim remfilename As String = CType(Session("filename"), String)
            flag = CType(Session("flag"), String)
            CycleId = CBOPurpose.SelectedItem.Value.ToString()
            valuedt = TTDValuedt.Text
            If flag = "1" Then
                'Connection for files with Extension .xls
                connectionString = FnExcelConnectionString("Microsoft.Jet.OLEDB.4.0", filename, "Excel 8.0;HDR=Yes;IMEX=2")
            ElseIf flag = "-1" Then
                'Connection for files with Extension .xlsx
                connectionString = FnExcelConnectionString("Microsoft.ACE.OLEDB.12.0", filename, "Excel 12.0;HDR=Yes;IMEX=2")
                flag1 = "-1"
            End If
            xcn = New OleDbConnection(connectionString)
            cmd.CommandType = CommandType.Text
            cmd.Connection = xcn
            da = New OleDbDataAdapter(cmd)
            Try
                xcn.Open()
                Dim dt As DataTable = xcn.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, Nothing)

                Dim excelSheets As String = dt.Rows(0)("Table_Name").ToString()
                ' Query excel data
                cmd.CommandText = "Select [AcctID],[FromDt],[ToDt] from [" & excelSheets & "]  where   [AcctID]<>Null OR [FromDt]<>Null OR [ToDt]<>Null"
                da.SelectCommand = cmd
                da.Fill(dtExcelRecords)
                da.Fill(ds)

                FnAssignToDataset()
                FnRetriveFromDs()

                strXmlmsg = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), "BTNBtnGen", "ServerClick", CStr(blnAllowOverride), False)

                Dim strResArr(0) As String
                strResArr = objDal.FnInsertData(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), filename, flag, remfilename)

                If strResArr(0) = -1 Then
                    StrRtnErrMsg = objXmlMsg.FuncAppendMessage(StrErrMsg, "P006", "Process", objTdll.FNReadResource("P006", strlang, "MSG"), "")
                    FnShowMsgPage("N", False)
                Else
                    StrRtnErrMsg = objXmlMsg.FuncAppendMessage(StrErrMsg, "V575", "Validation", objTdll.FNReadResource("V575", strlang, "MSG"), "")
                    FnShowMsgPage("N", False)
                End If
                FnClearCtls()

                FileToDelete = CStr(Session("filelocation"))
                xcn.Close()


            Catch ex As Exception
                ExceptionManager.Publish(ex)
                xcn.Close()
                FileToDelete = CStr(Session("filelocation"))
                Dim stralert1 As String
                stralert1 = "<SCRIPT language='javascript'>alert('Excel is not in Correct Format');</SCRIPT>"
                Page.RegisterStartupScript("CloseMenu", stralert1)
            End Try
        End If
        If File.Exists(FileToDelete) Then
            File.Delete(FileToDelete)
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

    Private Shared Function FnExcelConnectionString(ByVal provider As String, ByVal dataSource As String, ByVal extendedProperties As String) As String
        Dim builder As New OleDbConnectionStringBuilder()
        builder.Provider = provider
        builder.DataSource = dataSource
        builder("Extended Properties") = extendedProperties
        Return builder.ConnectionString
    End Function

    Public Sub ExportToExcel()

        Dim excelfilename As String = CType(Session("filename"), String)

        Dim strResArr(0) As String
        Dim dsExcel As DataSet
        Dim dtxcel As DataTable
        strResArr = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), "BTNBtnGen", "ServerClick", excelfilename, blnAllowOverride)
        dsExcel = objTdll.FnXMLToDS(strResArr(1), "")
        dtxcel = dsExcel.Tables(0)

        Response.Clear()
        If dtxcel.Rows.Count > 0 Then
            Dim sw As StringWriter = New StringWriter()
            Dim hw As HtmlTextWriter = New HtmlTextWriter(sw)
            Dim dg As DataGrid = New DataGrid()
            dg.DataSource = dtxcel
            dg.DataBind()
            excelfilename = excelfilename.Replace("xlsx", "csv")
            excelfilename = excelfilename.Replace("xls", "csv")
            dg.RenderControl(hw)
            Response.Clear()
            Response.Buffer = True
            Response.AddHeader("content-disposition", "attachment;filename=" & excelfilename & "")
            Response.Charset = ""
            Response.ContentType = "application/text"
            Dim sb As New System.Text.StringBuilder
            For k As Integer = 0 To dtxcel.Columns.Count - 1
                'add separator
                sb.Append(dtxcel.Columns(k).ColumnName + ","c)
            Next
            'append new line
            sb.Append(vbCr & vbLf)
            For i As Integer = 0 To dtxcel.Rows.Count - 1
                For k As Integer = 0 To dtxcel.Columns.Count - 1
                    'add separator
                    sb.Append(dtxcel.Rows(i)(k).ToString().Replace(",", ";") + ","c)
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
