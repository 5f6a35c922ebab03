Namespace OM_CustInfo

    ''' <summary>
    ''' Share transactions of a share account: opening, purchase, sales and closure. The opening finds
    ''' the account among the live account instances; the other transactions find it among the live
    ''' transactions of this family, that is, an opened account.
    ''' </summary>
    Public Class OM_CUSInstLdgr
        Inherits WELNONO.OMCore.OMScreen

        Public Sub New()
            MyBase.New("OprBrID", "OprID", "BusnDt", "InsGrpID", "ForIDH")
        End Sub

        Protected Overrides Function FnUIEvent(ByVal CtlName As String, ByVal EventName As String, ByVal Arg4 As Object, ByVal Arg5 As Object) As String
            Select Case CtlName & "." & EventName
                Case "TXTAcctID.TextChanged"
                    Return FnAcctLookUp()
                Case "TTNNoOfShr.TextChanged"
                    Return FnShareAmount()
            End Select
            Return "-1"
        End Function

        ''' <summary>
        ''' Fills branch, customer, product, currency and per share amount of the account typed. Only the
        ''' opening screen carries the share suspense transaction (ShrSusTxnID).
        ''' </summary>
        Private Function FnAcctLookUp() As String
            Dim StrAcctID As String = FnField(dsFlds, "AcctID")
            If String.IsNullOrEmpty(StrAcctID) Then Return "-1"
            Dim dsAcct As New DataSet
            If FnField(dsFlds, "ShrSusTxnID") IsNot Nothing Then
                Dim RowInst As DataRow = FnFindLive("OM_ShareAccountInstance", "AcctID", StrAcctID)
                If RowInst Is Nothing Then Return FnRefuse("Share account " & StrAcctID & " not found")
                dsAcct.ReadXml(New System.IO.StringReader(CStr(RowInst("DataXml"))), XmlReadMode.ReadSchema)
                ProcSetField("CyID", FnField(dsAcct, "AcctCyID"))
            Else
                Dim RowOpen As DataRow = FnFindLive(FnFamily(), "AcctID", StrAcctID)
                If RowOpen Is Nothing Then Return FnRefuse("Share account " & StrAcctID & " is not opened")
                dsAcct.ReadXml(New System.IO.StringReader(CStr(RowOpen("DataXml"))), XmlReadMode.ReadSchema)
                ProcSetField("CyID", FnField(dsAcct, "CyID"))
                ProcSetField("ShrAmt", FnField(dsAcct, "ShrAmt"))
            End If
            For Each StrCol As String In New String() {"BrID", "DBrID", "DAcctID", "CusID", "PrdID"}
                ProcSetField(StrCol, FnField(dsAcct, StrCol))
            Next
            Return "-1"
        End Function

        ''' <summary>The share amount is the number of shares times the per share amount.</summary>
        Private Function FnShareAmount() As String
            Dim DblShares, DblPerShare As Double
            Double.TryParse(FnField(dsFlds, "NoOfShr"), DblShares)
            Double.TryParse(FnField(dsFlds, "ShrAmt"), DblPerShare)
            ProcSetField("ShareAmount", CStr(DblShares * DblPerShare))
            Return "-1"
        End Function

        ''' <summary>Sets a column of the request's first data table that has it (a value the account has not got is left alone).</summary>
        Private Sub ProcSetField(ByVal StrCol As String, ByVal StrValue As String)
            If StrValue Is Nothing Then Exit Sub
            For Each Tbl As DataTable In dsFlds.Tables
                If Tbl.TableName <> "TBLCONTROLDEF" AndAlso Tbl.TableName <> "TBLOMTASK" AndAlso Tbl.Columns.Contains(StrCol) AndAlso Tbl.Rows.Count > 0 Then
                    Tbl.Rows(0)(StrCol) = StrValue
                    Exit Sub
                End If
            Next
        End Sub

    End Class

End Namespace
