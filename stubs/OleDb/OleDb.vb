' Stands in for the Jet/ACE OleDb provider (Microsoft.Jet.OLEDB.4.0, Microsoft.ACE.OLEDB.12.0), a Windows
' library, through which the upload pages read the sheet of a saved workbook. The workbook (.xls or .xlsx)
' is read with ExcelDataReader; a command is the pages' Select of bracketed columns from [<sheet>$], whose
' WHERE joins bracketed columns ("[col]<>Null" or a bare "[col]") by OR and keeps a row where one of those
' cells is not empty. Compiled into src/WELNONO.vbproj as source, so the pages' OleDb names reach these
' types; the types not declared here (OleDbSchemaGuid, OleDbDataReader) stay System.Data's.
Namespace Global.System.Data.OleDb

    'Provider, Data Source and Extended Properties (e.g. "Excel 12.0;HDR=Yes;IMEX=2") of a connection string.
    Public Class OleDbConnectionStringBuilder
        Inherits System.Data.Common.DbConnectionStringBuilder

        Public Property Provider As String
            Get
                Return FnValue("Provider")
            End Get
            Set(ByVal value As String)
                Item("Provider") = value
            End Set
        End Property

        Public Property DataSource As String
            Get
                Return FnValue("Data Source")
            End Get
            Set(ByVal value As String)
                Item("Data Source") = value
            End Set
        End Property

        Friend Function FnValue(ByVal StrKey As String) As String
            Dim ObjValue As Object = Nothing
            If TryGetValue(StrKey, ObjValue) Then Return CStr(ObjValue)
            Return ""
        End Function
    End Class

    'Open reads every sheet of the workbook that Data Source names; HDR=No in Extended Properties names the
    'columns F1, F2 ... instead of taking them from the first row.
    Public Class OleDbConnection
        Private ReadOnly StrConnection As String
        Friend BlnHeader As Boolean
        Friend ColnSheets As Dictionary(Of String, List(Of Object()))

        Public Sub New(ByVal connectionString As String)
            StrConnection = connectionString
        End Sub

        Public Sub Open()
            Dim objBuilder As New OleDbConnectionStringBuilder
            objBuilder.ConnectionString = StrConnection
            BlnHeader = Not Regex.IsMatch(objBuilder.FnValue("Extended Properties"), "HDR\s*=\s*No", RegexOptions.IgnoreCase)
            Dim ColnRead As New Dictionary(Of String, List(Of Object()))(StringComparer.OrdinalIgnoreCase)
            Using objStream As IO.Stream = IO.File.OpenRead(objBuilder.DataSource)
                Using objReader As ExcelDataReader.IExcelDataReader = ExcelDataReader.ExcelReaderFactory.CreateReader(objStream)
                    Do
                        Dim LstRows As New List(Of Object())
                        While objReader.Read()
                            Dim ObjCells(objReader.FieldCount - 1) As Object
                            For IntCol As Integer = 0 To objReader.FieldCount - 1
                                ObjCells(IntCol) = objReader.GetValue(IntCol)
                            Next
                            LstRows.Add(ObjCells)
                        End While
                        ColnRead(objReader.Name & "$") = LstRows
                    Loop While objReader.NextResult()
                End Using
            End Using
            ColnSheets = ColnRead
        End Sub

        Public Sub Close()
            ColnSheets = Nothing
        End Sub

        'The sheets of the open workbook as tables: one row a sheet, its TABLE_NAME "<sheet>$".
        Public Function GetOleDbSchemaTable(ByVal schema As Guid, ByVal restrictions As Object()) As DataTable
            If ColnSheets Is Nothing Then Throw New InvalidOperationException("The connection is not open.")
            Dim dtTables As New DataTable("Tables")
            dtTables.Columns.Add("TABLE_NAME")
            For Each StrSheet As String In ColnSheets.Keys
                dtTables.Rows.Add(StrSheet)
            Next
            Return dtTables
        End Function
    End Class

    Public Class OleDbCommand
        Public Property CommandType As System.Data.CommandType = System.Data.CommandType.Text
        Public Property Connection As OleDbConnection
        Public Property CommandText As String
    End Class

    'Fill runs the select command on its open connection. A column takes the type of its first value; a cell
    'of another type reads as Null, as the provider reads a mixed column.
    Public Class OleDbDataAdapter
        Public Property SelectCommand As OleDbCommand

        Public Sub New(ByVal selectCommand As OleDbCommand)
            Me.SelectCommand = selectCommand
        End Sub

        Public Function Fill(ByVal dataSet As DataSet) As Integer
            If Not dataSet.Tables.Contains("Table") Then dataSet.Tables.Add("Table")
            Return Fill(dataSet.Tables("Table"))
        End Function

        Public Function Fill(ByVal dataTable As DataTable) As Integer
            Const StrCol As String = "\[[^\]]+\]"
            Dim objSql As Match = Regex.Match(SelectCommand.CommandText, "^\s*Select\s+(?<cols>.+?)\s+from\s+\[(?<sheet>[^\]]+)\]\s*(where\s+(?<where>.*?))?\s*$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            If Not objSql.Success OrElse Not Regex.IsMatch(objSql.Groups("cols").Value, "^\s*" & StrCol & "(\s*,\s*" & StrCol & ")*\s*$") OrElse
                Not Regex.IsMatch(objSql.Groups("where").Value, "^(\s*" & StrCol & "(\s*<>\s*Null)?(\s*OR\s*" & StrCol & "(\s*<>\s*Null)?)*)?\s*$", RegexOptions.IgnoreCase) Then
                Throw New NotSupportedException("Syntax error in query: " & SelectCommand.CommandText)
            End If
            Dim objCon As OleDbConnection = SelectCommand.Connection
            If objCon Is Nothing OrElse objCon.ColnSheets Is Nothing Then Throw New InvalidOperationException("The connection is not open.")
            If Not objCon.ColnSheets.ContainsKey(objSql.Groups("sheet").Value) Then Throw New InvalidOperationException("The workbook has no sheet '" & objSql.Groups("sheet").Value & "'.")
            Dim LstRows As List(Of Object()) = objCon.ColnSheets(objSql.Groups("sheet").Value)

            Dim StrHeads As New List(Of String)
            For IntCol As Integer = 0 To If(LstRows.Count = 0, 0, LstRows(0).Length) - 1
                Dim StrHead As String = If(objCon.BlnHeader, Convert.ToString(LstRows(0)(IntCol)).Trim, "")
                StrHeads.Add(If(StrHead = "", "F" & (IntCol + 1), StrHead))
            Next
            Dim IntFirst As Integer = If(objCon.BlnHeader, 1, 0)
            Dim FnIndex As Func(Of Match, Integer) = Function(objName)
                                                         Dim StrName As String = objName.Value.Trim("["c, "]"c)
                                                         Dim IntAt As Integer = StrHeads.FindIndex(Function(h) String.Equals(h, StrName, StringComparison.OrdinalIgnoreCase))
                                                         If IntAt < 0 Then Throw New InvalidOperationException("The sheet has no column '" & StrName & "'.")
                                                         Return IntAt
                                                     End Function
            Dim IntCols() As Integer = Regex.Matches(objSql.Groups("cols").Value, StrCol).Cast(Of Match).Select(FnIndex).ToArray()
            Dim IntTerms() As Integer = Regex.Matches(objSql.Groups("where").Value, StrCol).Cast(Of Match).Select(FnIndex).ToArray()
            Dim FnCell As Func(Of Object(), Integer, Object) = Function(ObjRow, IntAt) If(IntAt < ObjRow.Length AndAlso ObjRow(IntAt) IsNot Nothing AndAlso
                                                                     Not (TypeOf ObjRow(IntAt) Is String AndAlso CStr(ObjRow(IntAt)).Trim = ""), ObjRow(IntAt), Nothing)

            For Each IntAt As Integer In IntCols
                If dataTable.Columns.Contains(StrHeads(IntAt)) Then Continue For
                Dim ObjFirst As Object = LstRows.Skip(IntFirst).Select(Function(r) FnCell(r, IntAt)).FirstOrDefault(Function(v) v IsNot Nothing)
                dataTable.Columns.Add(StrHeads(IntAt), If(ObjFirst Is Nothing, GetType(String), ObjFirst.GetType()))
            Next
            Dim IntAdded As Integer = 0
            For Each ObjRow As Object() In LstRows.Skip(IntFirst)
                If IntTerms.Length > 0 AndAlso IntTerms.All(Function(t) FnCell(ObjRow, t) Is Nothing) Then Continue For
                Dim dtRow As DataRow = dataTable.NewRow()
                For Each IntAt As Integer In IntCols
                    Dim ObjValue As Object = FnCell(ObjRow, IntAt)
                    Dim objColumn As DataColumn = dataTable.Columns(StrHeads(IntAt))
                    dtRow(objColumn) = If(ObjValue IsNot Nothing AndAlso (objColumn.DataType Is ObjValue.GetType() OrElse objColumn.DataType Is GetType(Object)), ObjValue, DBNull.Value)
                Next
                dataTable.Rows.Add(dtRow)
                IntAdded += 1
            Next
            Return IntAdded
        End Function
    End Class

End Namespace
