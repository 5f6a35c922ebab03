#Region "Namespace"
Imports System.Web
Imports System.Web.UI.WebControls
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.IO
Imports System.Text
Imports System.Configuration
Imports System.Web.Configuration
Imports System.Web.HttpServerUtility
Imports WELNONOFRW.FRW
Imports System.Data.OleDb
Imports System.Data
Imports WELNONO.DAL_CustInfo
Imports WELNONO.OM_CustInfo


#End Region

Partial Public Class UL_ECSAdv_Add
    Inherits System.Web.UI.Page
#Region "Variables Declaration"

#End Region

#Region "DAL and OM object declaration"
#End Region
#Region "Submit button Clicking,Loading The data from excel file "
    Private Sub BTNBtnSubmit_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTNBtnSubmit.ServerClick
        Dim ErrorFilepath As String = ConfigurationSettings.AppSettings.GetValues("ErrorFilePath")(0)
        ErrorFilepath = Server.MapPath(ErrorFilepath)
        Try
            If CBOPurpose.Text = "" Then
                Dim Script As String
                Script = "<SCRIPT language='javascript'>alert('Enter Valid purpose');</SCRIPT>"
                RegisterStartupScript("CloseMenu", Script)
            Else
                If (Fil_ECS1.HasFile) Then

                    Dim filename As String = System.IO.Path.GetFileName(Fil_ECS1.PostedFile.FileName)
                    Dim fileextension As String = System.IO.Path.GetExtension(Fil_ECS1.PostedFile.FileName).ToLowerInvariant()
                    If fileextension <> ".xls" AndAlso fileextension <> ".xlsx" Then
                        Dim ScriptExt As String
                        ScriptExt = "<SCRIPT language='javascript'>alert('Excel is not in Correct Format');</SCRIPT>"
                        RegisterStartupScript("CloseMenu", ScriptExt)
                        Exit Sub
                    End If
                    Dim SaveExcelLocation As String = ConfigurationSettings.AppSettings.GetValues("ExcelSavePath")(0)
                    fileLocation = Server.MapPath(SaveExcelLocation & Guid.NewGuid().ToString("N") & fileextension)
                    Fil_ECS1.SaveAs(fileLocation)
                    If (fileextension = ".xls") Then
                        connectionString = ("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & fileLocation & ";Extended Properties=""Excel 8.0;HDR=Yes;IMEX=2""")
                        flag1 = "1"
                    ElseIf (fileextension = ".xlsx") Then
                        connectionString = ("Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & fileLocation & ";Extended Properties=""Excel 12.0;HDR=Yes;IMEX=2""")
                        flag1 = "-1"

                    End If




                    '------The folllowing code is used to store the path,flag and filename  in Session variable to fetch it here to read the data in the Excel file--------------------
                    Session("flag") = flag1
                    Session("filename") = filename
                    Session("filelocation") = fileLocation
                    flag = Session("flag")
                    Dim OleExcelConn As New System.Data.OleDb.OleDbConnection(connectionString)
                    cmd.CommandType = CommandType.Text
                    cmd1.CommandType = CommandType.Text
                    cmd.Connection = OleExcelConn
                    cmd1.Connection = OleExcelConn
                    Dim da As New OleDbDataAdapter(cmd)
                    CycleId = CBOPurpose.SelectedItem.Value.ToString()

                    Try
                        OleExcelConn.Open()
                        DCBOPurpose.Text = fileLocation
                        Dim path As String = DCBOPurpose.Text
                        Dim dt As DataTable = OleExcelConn.GetOleDbSchemaTable(System.Data.OleDb.OleDbSchemaGuid.Tables, Nothing)
                        Dim sTableName As String
                        sTableName = dt.Rows(0)("Table_Name").ToString()
                        ''-- code to read the data from excel file--------------------------- 
                        cmd.CommandText = "Select [Consumercode],[Branch],[CustomerName],[Amount] from [" & sTableName & "] where [Amount]<>Null OR  [Consumercode]<>Null OR [Branch]<>Null OR [CustomerName]<>Null"
                        da.SelectCommand = cmd
                        da.Fill(dtExcelRecords)

                        da.Fill(ds)
                        FnAssignToDataset()
                        FnRetriveFromDs()


                        Dim strFun() As String
                        strFun = objDal.FnInsertData(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), path, flag, filename)
                        If strFun(0) = -1 Then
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
                        OleExcelConn.Close()
                    Catch ex As Exception
                        ''   'error message in a false flag--------------

                        OleExcelConn.Close()
                        fileflag = "1"
                        If Not TypeOf ex Is System.Threading.ThreadAbortException Then ExceptionManager.Publish(ex)
                        Dim Script1 As String
                        Script1 = "<SCRIPT language='javascript'>alert('Excel is not in Correct Format');</SCRIPT>"
                        RegisterStartupScript("CloseMenu", Script1)
                    Finally
                        OleExcelConn.Close()
                        If fileflag = "1" Then
                            FileToDelete = fileLocation
                            If File.Exists(FileToDelete) Then
                                File.Delete(FileToDelete)
                            End If
                        End If

                    End Try


                End If
            End If

        Catch ex As IOException

            Dim Script As String
            Script = "<SCRIPT language='javascript'>alert('This File is already in Use');</SCRIPT>"

            RegisterStartupScript("CloseMenu", Script)
        Catch ex As Exception When Not TypeOf ex Is System.Threading.ThreadAbortException
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        Finally
            If fileflag = "1" Then

                FileToDelete = fileLocation

                If File.Exists(FileToDelete) Then

                    File.Delete(FileToDelete)

                End If

            End If
        End Try
    End Sub
#End Region

#Region "Exporting the file with Return Status"
    Public Sub ExportToExcel()
        Dim objDS As DataSet
        Dim FilepathName As String = Session("filename")
        Dim arrRes() As String

        arrRes = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), "BTNBtnGen", "ServerClick", FilepathName, blnAllowOverride)
        objDS = objTdll.FnXMLToDS(arrRes(1), "")
        Dim dt As DataTable = objDS.Tables(0)

        Context.Response.Clear()

        If dt.Rows.Count > 0 Then

            Dim sw As New StringWriter
            Dim hw As New HtmlTextWriter(sw)
            Dim Gridview1 As New DataGrid
            Gridview1.DataSource = dt
            Gridview1.DataBind()
            FilepathName = Path.ChangeExtension(FilepathName, "csv")
            Gridview1.RenderControl(hw)
            Response.Clear()
            Response.Buffer = True
            Response.AddHeader("content-disposition", "attachment;filename=" & FilepathName & "")
            Response.Charset = ""
            Response.ContentType = "application/text"
            Dim sb As New StringBuilder()
            For k As Integer = 0 To dt.Columns.Count - 1
                'add separator
                sb.Append(dt.Columns(k).ColumnName + ","c)
            Next
            'append new line
            sb.Append(vbCr & vbLf)
            For i As Integer = 0 To dt.Rows.Count - 1
                For k As Integer = 0 To dt.Columns.Count - 1
                    'add separator
                    sb.Append(dt.Rows(i)(k).ToString().Replace(",", ";") + ","c)
                Next
                'append new line
                sb.Append(vbCr & vbLf)
            Next
            Response.Output.Write(sb.ToString())
            Response.Flush()
            Response.End()
        End If

    End Sub
#End Region

End Class
