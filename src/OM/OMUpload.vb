Namespace OMCore

    ''' <summary>
    ''' Middle tier of an upload screen. Its records are kept as every screen's are; the rows of the workbooks it
    ''' uploads are kept in OM_UPLOAD by its DAL class. BTNBtnGen's export, called with the uploaded file's name,
    ''' answers in place of the reply a data set of one table, ROW: the rows of the newest batch of that file,
    ''' each with its status (with no batch, the table has its Status column alone).
    ''' </summary>
    Public MustInherit Class OMUpload
        Inherits OMScreen

        Private ReadOnly StrDalFamily As String

        ''' <summary>DalType: the screen's DAL class, whose name the rows are stored under.</summary>
        Protected Sub New(ByVal DalType As Type, ByVal ParamArray KeyFlds() As String)
            MyBase.New(KeyFlds)
            StrDalFamily = DalType.Name
        End Sub

        ''' <summary>As the base member; the export's data set (its third element) comes back second.</summary>
        Public Shadows Function FnCallFrmUIEvent(ByVal StrXml As String, ByVal CtlName As String, ByVal EventName As String, Optional ByVal Arg4 As Object = Nothing, Optional ByVal Arg5 As Object = Nothing) As String()
            Dim StrRtn() As String = MyBase.FnCallFrmUIEvent(StrXml, CtlName, EventName, Arg4, Arg5)
            If FnIsExport(CtlName, Arg4, Arg5) Then Return New String() {StrRtn(0), StrRtn(2), ""}
            Return StrRtn
        End Function

        Protected Overrides Function FnUIEvent(ByVal CtlName As String, ByVal EventName As String, ByVal Arg4 As Object, ByVal Arg5 As Object) As String
            If Not FnIsExport(CtlName, Arg4, Arg5) Then Return "-1"
            Dim dsRows As New DataSet("UPLOAD")
            Dim TblRows As DataTable = dsRows.Tables.Add("ROW")
            For Each RowUpl As DataRow In FnQuery("SELECT RowXml, Status FROM OM_UPLOAD WHERE BatchId = @p0 ORDER BY RowNo", FnBatchId(CStr(Arg4))).Rows
                Dim RowOut As DataRow = TblRows.NewRow
                For Each XCell As XElement In XElement.Parse(CStr(RowUpl("RowXml"))).Elements
                    Dim StrCol As String = XmlConvert.DecodeName(XCell.Name.LocalName)
                    If Not TblRows.Columns.Contains(StrCol) Then TblRows.Columns.Add(StrCol)
                    RowOut(StrCol) = XCell.Value
                Next
                TblRows.Rows.Add(RowOut)
                If Not TblRows.Columns.Contains("Status") Then TblRows.Columns.Add("Status")
                RowOut("Status") = RowUpl("Status")
            Next
            If Not TblRows.Columns.Contains("Status") Then TblRows.Columns.Add("Status")
            Using Wrt As New System.IO.StringWriter
                dsRows.WriteXml(Wrt, XmlWriteMode.WriteSchema)
                StrExtra = Wrt.ToString
            End Using
            Return "-1"
        End Function

        ''' <summary>The export passes the file name, then the override flag; the screen's other BTNBtnGen calls
        ''' pass the flag first.</summary>
        Private Shared Function FnIsExport(ByVal CtlName As String, ByVal Arg4 As Object, ByVal Arg5 As Object) As Boolean
            Return CtlName = "BTNBtnGen" AndAlso Arg5 IsNot Nothing AndAlso Not TypeOf Arg4 Is Boolean AndAlso CStr(Arg4) <> "True" AndAlso CStr(Arg4) <> "False"
        End Function

        ''' <summary>The newest batch this screen stored of the file of that name; "" when none.</summary>
        Protected Function FnBatchId(ByVal StrFileName As String) As String
            Dim Tbl As DataTable = FnQuery("SELECT BatchId FROM OM_UPLOAD WHERE Family = @p0 AND FileName = @p1 ORDER BY UploadId DESC LIMIT 1", StrDalFamily, StrFileName)
            If Tbl.Rows.Count = 0 Then Return ""
            Return CStr(Tbl.Rows(0)("BatchId"))
        End Function

    End Class

End Namespace
