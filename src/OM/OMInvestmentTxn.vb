Namespace OMCore

    ''' <summary>
    ''' Middle tier of a transaction on an investment account (sales, selling, internal transfer). The account
    ''' look-up on TXTAcctID finds the account opened and approved on the investment opening screen and gives
    ''' the transaction its branch, currency, product and description; an account not opened is refused.
    ''' </summary>
    Public MustInherit Class OMInvestmentTxn
        Inherits OMScreen

        Protected Sub New(ByVal ParamArray KeyFlds() As String)
            MyBase.New(KeyFlds)
        End Sub

        Protected Overrides Function FnUIEvent(ByVal CtlName As String, ByVal EventName As String, ByVal Arg4 As Object, ByVal Arg5 As Object) As String
            If CtlName <> "TXTAcctID" Then Return "-1"
            Dim StrAcctID As String = FnField(dsFlds, "AcctID")
            Dim RowAcct As DataRow = FnFindLive("OM_MutualFundOpening", "AcctID", StrAcctID)
            If RowAcct Is Nothing Then Return FnRefuse("Investment account " & StrAcctID & " is not opened")
            Dim dsAcct As New DataSet
            dsAcct.ReadXml(New System.IO.StringReader(CStr(RowAcct("DataXml"))), XmlReadMode.ReadSchema)
            For Each StrCol As String In New String() {"BrID", "DBrID", "CyID", "PrdID", "DAcctID"}
                dsFlds.Tables("INT_tInstLdgrHdr").Rows(0)(StrCol) = FnField(dsAcct, StrCol)
            Next
            Return "-1"
        End Function

    End Class

End Namespace
