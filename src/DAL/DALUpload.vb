Namespace OMCore

    ''' <summary>
    ''' Base of the upload DAL classes: stores the rows of a saved workbook (first sheet, header row gives the
    ''' column names) in OM_UPLOAD as one batch, each row with the status Loaded. The sheet must have the
    ''' columns the DAL class names as required, and every row a value in each of them; else nothing is stored.
    ''' Answers {"-1", batch id, ""} or {"0", message, ""}.
    ''' </summary>
    Public MustInherit Class DALUpload

        Private ReadOnly StrReqCols() As String

        ''' <summary>ReqCols: the sheet columns every row must fill.</summary>
        Protected Sub New(ByVal ParamArray ReqCols() As String)
            StrReqCols = ReqCols
        End Sub

        ''' <summary>StrFilePath: the saved workbook; a value that names no file (such as a
        ''' cycle id) leaves the workbook to the request's DPurpose, where the page keeps the saved path.</summary>
        Public Function FnInsertData(ByVal StrXml As String, ByVal StrFilePath As String, ByVal StrFlag As String, ByVal StrFileName As String) As String()
            Try
                Dim ColnEntVar() As Collection = New Collection() {}
                Dim dsFlds As New DataSet("DETAIL")
                Dim StrErrMsg As String = ""
                Dim StrUsrId As String = ""
                Dim objXmlMsg As New WELNONOFRW.FRW.TTXMLMessage.clsXMLMessage
                objXmlMsg.FuncGetXMLString(StrXml, ColnEntVar, dsFlds, StrErrMsg, "")
                For Each ColnItem As Collection In ColnEntVar
                    If ColnItem IsNot Nothing AndAlso ColnItem.Item("NAME") = "evUsrId" Then StrUsrId = CStr(ColnItem.Item("INNERTEXT"))
                Next
                If Not System.IO.File.Exists(StrFilePath) AndAlso dsFlds.Tables.Contains("SAM_tECSAdv") AndAlso dsFlds.Tables("SAM_tECSAdv").Columns.Contains("DPurpose") _
                    AndAlso dsFlds.Tables("SAM_tECSAdv").Rows.Count > 0 Then StrFilePath = Convert.ToString(dsFlds.Tables("SAM_tECSAdv").Rows(0)("DPurpose"))
                If Not System.IO.File.Exists(StrFilePath) Then Return New String() {"0", "File not found", ""}

                Dim LstRows As New List(Of XElement)
                Using Stm As System.IO.Stream = System.IO.File.OpenRead(StrFilePath)
                    Using Rdr As ExcelDataReader.IExcelDataReader = ExcelDataReader.ExcelReaderFactory.CreateReader(Stm)
                        Dim StrHeads As New List(Of String)
                        While Rdr.Read()
                            If StrHeads.Count = 0 Then
                                For IntCol As Integer = 0 To Rdr.FieldCount - 1
                                    StrHeads.Add(XmlConvert.EncodeName(Convert.ToString(Rdr.GetValue(IntCol)).Trim))
                                Next
                                For Each StrCol As String In StrReqCols
                                    If Not StrHeads.Contains(XmlConvert.EncodeName(StrCol)) Then Return New String() {"0", "The sheet has no column " & StrCol, ""}
                                Next
                            Else
                                Dim XRow As New XElement("ROW")
                                For IntCol As Integer = 0 To Math.Min(StrHeads.Count, Rdr.FieldCount) - 1
                                    If StrHeads(IntCol) <> "" Then XRow.Add(New XElement(StrHeads(IntCol), Convert.ToString(Rdr.GetValue(IntCol), Globalization.CultureInfo.InvariantCulture)))
                                Next
                                If XRow.Value.Trim <> "" Then LstRows.Add(XRow)
                            End If
                        End While
                    End Using
                End Using
                For IntRow As Integer = 0 To LstRows.Count - 1
                    For Each StrCol As String In StrReqCols
                        If (CStr(LstRows(IntRow).Element(XmlConvert.EncodeName(StrCol))) & "").Trim = "" Then Return New String() {"0", "Row " & (IntRow + 1) & ": " & StrCol & " is empty", ""}
                    Next
                Next

                Dim StrBatchId As String = Guid.NewGuid().ToString("N")
                Using Con As Mono.Data.Sqlite.SqliteConnection = OMDatabase.Open()
                    Using Trans As Mono.Data.Sqlite.SqliteTransaction = Con.BeginTransaction()
                        For IntRow As Integer = 0 To LstRows.Count - 1
                            Using Cmd As New Mono.Data.Sqlite.SqliteCommand("INSERT INTO OM_UPLOAD (BatchId, Family, FilePath, FileName, RowNo, RowXml, UsrId, LoadedAt, Status) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, 'Loaded')", Con, Trans)
                                For Each ObjArg As Object In New Object() {StrBatchId, Me.GetType().Name, StrFilePath, StrFileName, IntRow + 1, LstRows(IntRow).ToString(SaveOptions.DisableFormatting), StrUsrId, Format(Now, "dd/MM/yyyy HH:mm:ss")}
                                    Cmd.Parameters.AddWithValue("@p" & Cmd.Parameters.Count, ObjArg)
                                Next
                                Cmd.ExecuteNonQuery()
                            End Using
                        Next
                        Trans.Commit()
                    End Using
                End Using
                Return New String() {"-1", StrBatchId, ""}
            Catch Ex As Exception
                Return New String() {"0", Ex.Message, ""}
            End Try
        End Function

    End Class

End Namespace
