Namespace OMCore

    ''' <summary>
    ''' An internal account transaction screen. The account typed in TXTAcctID is one of the live
    ''' investment accounts (master entry for investment): its name of security becomes the account's
    ''' description and its branch the transaction's branch.
    ''' </summary>
    Public MustInherit Class OMAccountTxn
        Inherits OMScreen

        Protected Sub New(ByVal ParamArray KeyFlds() As String)
            MyBase.New(KeyFlds)
        End Sub

        Protected Overrides Function FnUIEvent(ByVal CtlName As String, ByVal EventName As String, ByVal Arg4 As Object, ByVal Arg5 As Object) As String
            If CtlName <> "TXTAcctID" Then Return "-1"
            Dim StrAcctID As String = FnField(dsFlds, "AcctID")
            Dim RowAcct As DataRow = FnFindLive("OM_MasterEntryForInvestment", "AcctID", StrAcctID)
            If RowAcct Is Nothing Then Return FnRefuse("Account " & StrAcctID & " is not an investment account")
            Dim dsAcct As New DataSet
            dsAcct.ReadXml(New System.IO.StringReader(CStr(RowAcct("DataXml"))), XmlReadMode.ReadSchema)
            With dsFlds.Tables("INT_tInstLdgrHdr").Rows(0)
                .Item("DAcctID") = FnField(dsAcct, "NameOfSecurity")
                .Item("BrID") = FnField(dsAcct, "OprBrID")
            End With
            Return "-1"
        End Function

    End Class

End Namespace
