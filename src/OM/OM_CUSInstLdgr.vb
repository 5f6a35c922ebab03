Namespace OM_CustInfo

    ''' <summary>
    ''' Share transactions of a share account: opening, purchase, sales and closure. The opening finds
    ''' the account among the live account instances; the other transactions find it by its approved
    ''' opening, that is, an opened account that no approved closure closed.
    ''' </summary>
    Public Class OM_CUSInstLdgr
        Inherits WELNONO.OMCore.OMScreen

        Public Sub New()
            MyBase.New("OprBrID", "OprID", "BusnDt", "InsGrpID", "CHKForIDH")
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
            If FnField(dsFlds, "ShrSusTxnID") IsNot Nothing Then
                Dim RowInst As DataRow = FnFindLive("OM_ShareAccountInstance", "AcctID", StrAcctID)
                If RowInst Is Nothing Then Return FnRefuse("Share account " & StrAcctID & " not found")
                ProcCopyAcct(dsFlds, RowInst, "BrID", "DBrID", "DAcctID", "CusID", "PrdID", "CyID=AcctCyID")
            Else
                Dim RowOpen As DataRow = FnFindOpening(StrAcctID)
                If RowOpen Is Nothing Then Return FnRefuse("Share account " & StrAcctID & " is not opened")
                ProcCopyAcct(dsFlds, RowOpen, "BrID", "DBrID", "DAcctID", "CusID", "PrdID", "CyID", "ShrAmt")
            End If
            Return "-1"
        End Function

        ''' <summary>The account's approved opening (screen SHROPN); Nothing when it has none or an approved
        ''' closure (screen SHRCLS) closed it.</summary>
        Friend Shared Function FnFindOpening(ByVal StrAcctID As String) As DataRow
            Dim Tbl As DataTable = WELNONO.OMCore.OMDatabase.FnQuery("SELECT * FROM OM_REC WHERE Family = 'OM_CUSInstLdgr' AND State = 'L' AND ScrId IN ('SHROPN', 'SHRCLS') AND DataXml LIKE @p0 ORDER BY ScrId = 'SHRCLS' DESC, RecId DESC LIMIT 1",
                                                                   "%<AcctID>" & System.Security.SecurityElement.Escape(StrAcctID) & "</AcctID>%")
            If Tbl.Rows.Count = 0 OrElse CStr(Tbl.Rows(0)("ScrId")) = "SHRCLS" Then Return Nothing
            Return Tbl.Rows(0)
        End Function

        ''' <summary>The share amount is the number of shares times the per share amount.</summary>
        Private Function FnShareAmount() As String
            Dim DblShares, DblPerShare As Double
            Double.TryParse(FnField(dsFlds, "NoOfShr"), DblShares)
            Double.TryParse(FnField(dsFlds, "ShrAmt"), DblPerShare)
            dsFlds.Tables("TBLCONTROL").Rows(0)("ShareAmount") = CStr(DblShares * DblPerShare)
            Return "-1"
        End Function

        ''' <summary>
        ''' Copies fields of a stored account record into row 0 of the request's data tables: each "Col" or
        ''' "Col=StoredCol" names the request column and the stored one; one the account has not got is left alone.
        ''' </summary>
        Friend Shared Sub ProcCopyAcct(ByVal dsTo As DataSet, ByVal RowAcct As DataRow, ByVal ParamArray StrCols() As String)
            Dim dsAcct As New DataSet
            dsAcct.ReadXml(New System.IO.StringReader(CStr(RowAcct("DataXml"))), XmlReadMode.ReadSchema)
            For Each StrCol As String In StrCols
                Dim StrTo As String = Split(StrCol, "=")(0)
                Dim StrFrom As String = Split(StrCol, "=").Last
                Dim TblFrom As DataTable = dsAcct.Tables.Cast(Of DataTable).FirstOrDefault(Function(T) T.Columns.Contains(StrFrom) AndAlso T.Rows.Count > 0)
                Dim TblTo As DataTable = dsTo.Tables.Cast(Of DataTable).FirstOrDefault(Function(T) T.TableName <> "TBLCONTROLDEF" AndAlso T.Columns.Contains(StrTo) AndAlso T.Rows.Count > 0)
                If TblFrom IsNot Nothing AndAlso TblTo IsNot Nothing Then TblTo.Rows(0)(StrTo) = If(IsDBNull(TblFrom.Rows(0)(StrFrom)), "", CStr(TblFrom.Rows(0)(StrFrom)))
            Next
        End Sub

    End Class

End Namespace
