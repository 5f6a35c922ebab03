Namespace CustInfo.OM

    Public Class OM_MutualFundOpening
        Inherits WELNONO.OMCore.OMScreen

        Public Sub New()
            MyBase.New("OprBrID", "OprID", "BusnDt", "InsGrpID", "CHKForIDH")
        End Sub

        ''' <summary>The account look-up on TXTAcctID: an investment account is opened once, so an account id that
        ''' another live opening holds is refused.</summary>
        Protected Overrides Function FnUIEvent(ByVal CtlName As String, ByVal EventName As String, ByVal Arg4 As Object, ByVal Arg5 As Object) As String
            If CtlName <> "TXTAcctID" Then Return "-1"
            Dim RowAcct As DataRow = FnFindLive(FnFamily(), "AcctID", FnField(dsFlds, "AcctID"))
            Dim RowOwn As DataRow = FnFindRow("L")
            If RowAcct IsNot Nothing AndAlso (RowOwn Is Nothing OrElse CLng(RowOwn("RecId")) <> CLng(RowAcct("RecId"))) Then
                Return FnRefuse("Investment account " & FnField(dsFlds, "AcctID") & " is already opened")
            End If
            Return "-1"
        End Function

    End Class

End Namespace
