Namespace OM_CustInfo

    ''' <summary>
    ''' The reconciliation of a branch (key BrId): a flag (CDSC, Y or N) for every live customer of the
    ''' branch. upt answers the customers with their saved flags in the third element; save keeps the
    ''' rows sent (Arg4, a data set) as the branch's live reconciliation, the one before it as history.
    ''' </summary>
    Public Class OM_CDSCRecon
        Inherits WELNONO.OMCore.OMScreen

        Public Sub New()
            MyBase.New("BrId")
        End Sub

        Protected Overrides Function FnUIEvent(ByVal CtlName As String, ByVal EventName As String, ByVal Arg4 As Object, ByVal Arg5 As Object) As String
            If CtlName <> "upt" AndAlso CtlName <> "save" Then Return "-1"
            Dim StrBrId As String = FnField(dsFlds, "BrId")
            If String.IsNullOrEmpty(StrBrId) Then Return FnRefuse("Enter the branch")
            Dim dtRows As DataTable = FnRows(StrBrId)
            If CtlName = "save" Then
                Dim dsSent As New DataSet
                dsSent.ReadXml(New System.IO.StringReader(CStr(Arg4)), XmlReadMode.ReadSchema)
                For Each DrSent As DataRow In dsSent.Tables(0).Rows
                    For Each DrRow As DataRow In dtRows.Select("CusID = '" & CStr(DrSent("CusID")).Replace("'", "''") & "'")
                        DrRow("CDSC") = DrSent("CDSC")
                    Next
                Next
                Dim StrNow As String = Format(Now, "dd/MM/yyyy HH:mm:ss")
                ProcExec("UPDATE OM_REC SET State = 'H' WHERE Family = @p0 AND RecKey = @p1 AND State = 'L'", FnFamily(), StrBrId)
                ProcExec("INSERT INTO OM_REC (Family, RecKey, State, PendOp, DataXml, MnuId, ScrId, BrId, Maker, MakerTs, Checker, CheckerTs) VALUES (@p0, @p1, 'L', '', @p2, @p3, @p4, @p5, @p6, @p7, @p6, @p7)",
                         FnFamily(), StrBrId, FnXml(dtRows), FnRtnColValue("evMnuId"), FnRtnColValue("evScrId"), FnRtnColValue("evBrId"), FnRtnColValue("evUsrId"), StrNow)
                FnDone("Reconciliation saved")
            End If
            StrExtra = FnXml(dtRows)
            Return "-1"
        End Function

        ''' <summary>The branch's live customers (CusID, MemLName) with their saved flag, N when none is saved.</summary>
        Private Function FnRows(ByVal StrBrId As String) As DataTable
            Dim dtRows As New DataTable("ROW")
            dtRows.Columns.Add("CusID")
            dtRows.Columns.Add("MemLName")
            dtRows.Columns.Add("CDSC")
            Dim dtSaved As DataTable = Nothing
            Dim RowSaved As DataRow = FnFindRow("L", StrBrId)
            If RowSaved IsNot Nothing Then dtSaved = FnTable(CStr(RowSaved("DataXml")))
            For Each RowCus As DataRow In FnQuery("SELECT DataXml FROM OM_REC WHERE Family = 'OM_CustomerMaster' AND State = 'L' AND RecKey LIKE @p0 ORDER BY RecKey", StrBrId & "|%").Rows
                Dim dsCus As New DataSet
                dsCus.ReadXml(New System.IO.StringReader(CStr(RowCus("DataXml"))), XmlReadMode.ReadSchema)
                Dim StrCusID As String = FnField(dsCus, "CusID")
                Dim StrFlag As String = "N"
                If dtSaved IsNot Nothing Then
                    For Each DrSaved As DataRow In dtSaved.Select("CusID = '" & StrCusID.Replace("'", "''") & "'")
                        StrFlag = CStr(DrSaved("CDSC"))
                    Next
                End If
                dtRows.Rows.Add(StrCusID, FnField(dsCus, "MemLName"), StrFlag)
            Next
            Return dtRows
        End Function

        Private Function FnTable(ByVal StrXml As String) As DataTable
            Dim dsRows As New DataSet
            dsRows.ReadXml(New System.IO.StringReader(StrXml), XmlReadMode.ReadSchema)
            Return dsRows.Tables(0)
        End Function

        Private Function FnXml(ByVal dtRows As DataTable) As String
            Dim dsRows As New DataSet("CDSC")
            dsRows.Tables.Add(dtRows.Copy())
            Using Wrt As New System.IO.StringWriter
                dsRows.WriteXml(Wrt, XmlWriteMode.WriteSchema)
                Return Wrt.ToString
            End Using
        End Function

    End Class

End Namespace
