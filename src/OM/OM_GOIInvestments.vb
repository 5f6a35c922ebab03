Namespace OM_CustInfo

    Public Class OM_GOIInvestments
        Inherits WELNONO.OMCore.OMScreen

        Public Sub New()
            MyBase.New("AcctID")
        End Sub

    End Class

End Namespace
